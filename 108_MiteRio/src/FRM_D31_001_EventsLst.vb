' Handles the header entry fields of the form: keys, text changes and validation for txtDenNo,
' txtHtuNo, txtJyuNo, txtSirskCd and cboTaxProcFl. Each number or code is resolved either by a
' typed value checked in its Validating handler or by a lookup dialog on Space/F4. The chosen
' record fills the header text boxes and the shared m_Target keys. In the step-1 edit and delete
' modes, a resolved txtDenNo moves the form on through SubModeEdit_2. In Add_1, a resolved
' txtHtuNo, txtSirskCd or an Enter on cboTaxProcFl moves it on through SubModeAdd_2. The shared
' flag m_bEventPass is raised around programmatic text changes so the TextChanged handlers do not
' toggle ReadOnly on each other's fields.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports Microsoft.Win32


Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    '上部共通項目

    '***マスタあり項目の処理に作業変数（マスタ登録処理用）

    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDenNo.KeyDown
        ' Receives the record picked in the lookup dialog; only index 0 is read, and only when
        ' ShowSansyo returns 0.
        Dim ShR_YDNxxx As New List(Of FK03Sir.gtypFK03Sir)                            '遷移先伝票入力戻り用（変数領域）
        Select Case e.KeyCode
            Case Keys.Enter
                ' Only the step-1 edit and delete modes resolve a number on Enter; every other
                ' mode just moves focus.
                If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then
                    e.Handled = True
                    ' Validation runs first with Nothing as the event args, which that handler
                    ' never reads, so a typed number is resolved or cleared before the empty check
                    ' below.
                    txtDenNo_Validating(sender, Nothing)

                    ' An empty box at this point means nothing was typed or validation cleared an
                    ' unknown number, so the lookup dialog is opened instead.
                    If Trim(txtDenNo.Text) = "" Then
                        Dim nSansyoRtn As Integer = FK03Sir.ShowSansyo(Me, ShR_YDNxxx, 129, 0, FK03Sir.genmFK03InitialCond_KeijoFl.Any, False, False,
                            FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse)
                        ' This call follows every ShowSansyo in this file, whatever the dialog
                        ' returned.
                        FK01.FK01_FncToTopGamen(Me.Handle, "")
                        If nSansyoRtn = 0 Then
                            With ShR_YDNxxx(0)
                                txtDenNo.Text = CStr(.DEN_NO)
                                ' Modified is reset after each filled box so its own Validating
                                ' handler does not query again for a value that came from the
                                ' lookup.
                                txtDenNo.Modified = False
                                txtHtuNo.Text = .HTU_NO
                                txtHtuNo.Modified = False
                                txtJyuNo.Text = .JYU_NO
                                txtJyuNo.Modified = False
                                txtSirskCd.Text = .SIRSK_CD
                                txtSirskCd.Modified = False
                                txtSirskNm1.Text = .SIRSK_NM1
                                txtSirskNm2.Text = .SIRSK_NM2
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                            End With
                            ' m_Target carries the record keys and flags picked here into the
                            ' later steps.
                            With m_Target
                                .DATA_NO = ShR_YDNxxx(0).DATA_NO
                                .HDATA_NO = ShR_YDNxxx(0).HDATA_NO
                                .JDATA_NO = ShR_YDNxxx(0).JDATA_NO
                                .DATA_NO = ShR_YDNxxx(0).DATA_NO
                                .GENKAKE_FL = ShR_YDNxxx(0).GENKAKE_FL
                                .TAX_PROC_FL = ShR_YDNxxx(0).TAX_PROC_FL
                                .MEMO = ShR_YDNxxx(0).MEMO
                            End With
                            ' Records that the number came from the lookup; a cancelled lookup
                            ' sets it back to False.
                            m_bAutoDenpyoBox = True   '自動伝票入力済フラグをオンにする
                        Else
                            m_bAutoDenpyoBox = False   '自動伝票入力済フラグをオフにする
                        End If
                    End If


                    ' Either a validated typed number or a picked one leads into step 2, and the
                    ' mode decides whether that is the edit or the delete variant.
                    If Trim(txtDenNo.Text) <> "" Then
                        If m_Mode = MyMode.Edit_1 Then
                            SubModeEdit_2(MyMode.Edit_2)
                        Else
                            SubModeEdit_2(MyMode.Delete_2)
                        End If
                    End If

                Else
                    ' Passing Not e.Shift makes the direction argument False when Shift is held
                    ' with Enter.
                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End If

            Case Keys.Space, Keys.F4           '参照キー（SPACE,F4）
                ' The lookup is offered only while the box is editable.
                If txtDenNo.ReadOnly = False Then
                    e.Handled = True

                    Dim nSansyoRtn As Integer = FK03Sir.ShowSansyo(Me, ShR_YDNxxx, 129, 0, FK03Sir.genmFK03InitialCond_KeijoFl.Any, False, False,
                                          FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse)
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If nSansyoRtn = 0 Then
                        txtDenNo.Text = CStr(ShR_YDNxxx(0).DEN_NO)
                        txtDenNo.Modified = False

                        ' Outside the two step-1 modes only the number is copied; the other fields
                        ' and m_Target keep their values, though m_bAutoDenpyoBox is still set.
                        If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then
                            With ShR_YDNxxx(0)
                                txtHtuNo.Text = .HTU_NO
                                txtHtuNo.Modified = False
                                txtJyuNo.Text = .JYU_NO
                                txtJyuNo.Modified = False
                                txtSirskCd.Text = .SIRSK_CD
                                txtSirskCd.Modified = False
                                txtSirskNm1.Text = .SIRSK_NM1
                                txtSirskNm2.Text = .SIRSK_NM2
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                            End With
                            With m_Target
                                .HDATA_NO = ShR_YDNxxx(0).HDATA_NO
                                .JDATA_NO = ShR_YDNxxx(0).JDATA_NO
                                .DATA_NO = ShR_YDNxxx(0).DATA_NO
                                .GENKAKE_FL = ShR_YDNxxx(0).GENKAKE_FL
                                .TAX_PROC_FL = ShR_YDNxxx(0).TAX_PROC_FL
                                .MEMO = ShR_YDNxxx(0).MEMO
                            End With

                        End If
                        m_bAutoDenpyoBox = True

                        ' A picked number advances the step only from Edit_1 or Delete_1.
                        If m_Mode = MyMode.Edit_1 Then
                            SubModeEdit_2(MyMode.Edit_2)
                        ElseIf m_Mode = MyMode.Delete_1 Then
                            SubModeEdit_2(MyMode.Delete_2)
                        End If
                    Else
                        m_bAutoDenpyoBox = False
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Does nothing unless the user changed the text; in Edit_1 or Delete_1 it resolves the number
    ''' against m_clsSir, and in other modes it only trims it.
    ''' </summary>
    Private Sub txtDenNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDenNo.Validating
        '検索条件設定用
        Dim bl_rtn As String = ""
        Dim nsql_rtn As Integer
        Dim ShR_YDNxxx As New List(Of CLS_D31_Sir.gtypSirHd)     '取得データ用構造体

        If txtDenNo.Modified = True Then
            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Delete_1
                    If txtDenNo.Text <> "" Then
                        ' From and To are both the typed text, so the search is an exact match;
                        ' rows come back newest DEN_YMD first, then highest DATA_NO, so index 0 is
                        ' the latest record.
                        With m_clsSir.m_Joken
                            .Initialize()
                            .DenNo_Fr = CStr(txtDenNo.Text)
                            .DenNo_To = CStr(txtDenNo.Text)
                            .SirDenTypeFl = 0
                            .OrderBy = "SH.DEN_YMD DESC, SH.DATA_NO DESC"
                        End With

                        ' A return of 0 means at least one row matched; any other value clears the
                        ' header, and only values other than 15 show the message returned in
                        ' bl_rtn.
                        nsql_rtn = m_clsSir.GetDenpyoLst(ShR_YDNxxx, bl_rtn, True)
                        If nsql_rtn = 0 Then
                            '該当データが存在する
                            Dim j As Integer = 0
                            ' j starts at 0, the newest row; when several rows share the number,
                            ' ShowSansyoForDenNo is given the list and j to choose among them.
                            If ShR_YDNxxx.Count > 1 Then
                                ShowSansyoForDenNo(ShR_YDNxxx, j)
                            End If

                            With ShR_YDNxxx(j)
                                txtDenNo.Text = CStr(.DEN_NO)
                                txtHtuNo.Text = .HTU_NO
                                txtHtuNo.Modified = False
                                txtJyuNo.Text = .JYU_NO
                                txtJyuNo.Modified = False
                                txtSirskCd.Text = .SIRSK_CD
                                txtSirskCd.Modified = False
                                txtSirskNm1.Text = .SIRSK_NM1
                                txtSirskNm2.Text = .SIRSK_NM2
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                            End With
                            With m_Target
                                .HDATA_NO = ShR_YDNxxx(j).HDATA_NO
                                .JDATA_NO = ShR_YDNxxx(j).JDATA_NO
                                .DATA_NO = ShR_YDNxxx(j).DATA_NO
                                .GENKAKE_FL = ShR_YDNxxx(j).GENKAKE_FL
                                .TAX_PROC_FL = ShR_YDNxxx(j).TAX_PROC_FL
                                .MEMO = ShR_YDNxxx(j).MEMO
                            End With

                        Else
                            ' Unknown number: every header field is blanked, the tax combo goes
                            ' back to SeiqSoto and m_Target is reset, so no stale keys reach step
                            ' 2.
                            txtDenNo.Text = ""
                            txtHtuNo.Text = ""
                            txtHtuNo.Modified = False
                            txtJyuNo.Text = ""
                            txtJyuNo.Modified = False
                            txtSirskCd.Text = ""
                            txtSirskCd.Modified = False
                            txtSirskNm1.Text = ""
                            txtSirskNm2.Text = ""
                            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                            m_Target.Initialize()

                            If nsql_rtn <> 15 Then
                                MessageBox.Show(bl_rtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    Else
                        ' An emptied box clears the header the same way, but without a query or
                        ' message.
                        txtDenNo.Text = ""
                        txtHtuNo.Text = ""
                        txtHtuNo.Modified = False
                        txtJyuNo.Text = ""
                        txtJyuNo.Modified = False
                        txtSirskCd.Text = ""
                        txtSirskCd.Modified = False
                        txtSirskNm1.Text = ""
                        txtSirskNm2.Text = ""
                        SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                        m_Target.Initialize()
                    End If
                Case Else
                    ' Outside the step-1 edit and delete modes the number is not looked up here.
                    txtDenNo.Text = txtDenNo.Text.Trim
            End Select
            ' Cleared last so a later focus change without edits skips all of the above.
            txtDenNo.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Receives the record picked in the lookup dialog; index 0 is read on success.
    ''' </summary>
    Private Sub txtHtuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHtuNo.KeyDown
        Dim ShR_HTUxxx As New List(Of FK03Htu.HtuRecord)                            '発注データ参照戻り用（変数領域）
        Select Case e.KeyCode
            Case Keys.Enter
                ' Only Add_1 resolves the number on Enter; other modes fall through to the focus
                ' move at the end.
                If m_Mode = MyMode.Add_1 Then
                    ' Resolves or clears a typed number before deciding whether the lookup is
                    ' needed.
                    txtHtuNo_Validating(sender, Nothing)

                    '発注入力必須でテキストボックスに値がない場合
                    If gunySIR_HISSU_HTUNO = FKDef.genmKyokaKbn.Ari And
                       Trim(txtHtuNo.Text) = "" Then

                        ' When gunySIR_HISSU_HTUNO is Ari and the box is still empty, Enter opens
                        ' the lookup instead of leaving the field.
                        e.Handled = True

                        Dim nSansyoRtn As Integer = FK03Htu.ShowSansyo(Me, ShR_HTUxxx, FK03Htu.genmFK03InitialCond_NyuukaFl.Mi, False, False,
                                                                       FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse)
                        FK01.FK01_FncToTopGamen(Me.Handle, "")
                        If nSansyoRtn = 0 Then

                            With ShR_HTUxxx(0)
                                txtHtuNo.Text = .HTU_NO
                                txtHtuNo.Modified = False
                                ' m_bEventPass is raised while txtJyuNo is filled so
                                ' txtJyuNo_TextChanged does not lock txtHtuNo; txtJyuNo and
                                ' txtSirskCd are then locked because they come from the picked
                                ' record.
                                m_bEventPass = True
                                txtJyuNo.Text = .JYU_NO
                                txtJyuNo.Modified = False
                                txtJyuNo.ReadOnly = True
                                m_bEventPass = False
                                txtSirskCd.Text = .SIRSK_CD
                                txtSirskCd.Modified = False
                                txtSirskCd.ReadOnly = True
                                txtSirskNm1.Text = .SIRSK_NM1
                                txtSirskNm2.Text = .SIRSK_NM2
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                            End With
                            ' Only HDATA_NO, JDATA_NO and the two flags are taken here; DATA_NO in
                            ' m_Target is left as it was.
                            With m_Target
                                .HDATA_NO = ShR_HTUxxx(0).HDATA_NO
                                .JDATA_NO = ShR_HTUxxx(0).JDATA_NO
                                .GENKAKE_FL = ShR_HTUxxx(0).GENKAKE_FL
                                .TAX_PROC_FL = ShR_HTUxxx(0).TAX_PROC_FL
                            End With

                        End If

                    End If


                    '発注Noが存在する
                    If Trim(txtHtuNo.Text) <> "" Then
                        ' Any non-empty number, typed or picked, moves the form into SubModeAdd_2.
                        e.Handled = True
                        SubModeAdd_2()
                    End If

                End If

                ' Reached with e.Handled still False when the mode is not Add_1, or when an
                ' optional number stays empty, so Enter then just moves focus.
                If e.Handled = False Then
                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End If

            ' Space/F4 opens the lookup whenever the box is editable; a pick fills the header and
            ' calls SubModeAdd_2 without checking the mode.
            Case Keys.Space, Keys.F4           '参照キー（SPACE,F4）
                If txtHtuNo.ReadOnly = False Then
                    e.Handled = True

                    Dim nSansyoRtn As Integer = FK03Htu.ShowSansyo(Me, ShR_HTUxxx, FK03Htu.genmFK03InitialCond_NyuukaFl.Mi, False, False,
                                                                   FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse)
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If nSansyoRtn = 0 Then

                        With ShR_HTUxxx(0)
                            txtHtuNo.Text = .HTU_NO
                            txtHtuNo.Modified = False
                            m_bEventPass = True
                            txtJyuNo.Text = .JYU_NO
                            txtJyuNo.Modified = False
                            txtJyuNo.ReadOnly = True
                            m_bEventPass = False
                            txtSirskCd.Text = .SIRSK_CD
                            txtSirskCd.Modified = False
                            txtSirskCd.ReadOnly = True
                            txtSirskNm1.Text = .SIRSK_NM1
                            txtSirskNm2.Text = .SIRSK_NM2
                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                        End With
                        With m_Target
                            .HDATA_NO = ShR_HTUxxx(0).HDATA_NO
                            .JDATA_NO = ShR_HTUxxx(0).JDATA_NO
                            .GENKAKE_FL = ShR_HTUxxx(0).GENKAKE_FL
                            .TAX_PROC_FL = ShR_HTUxxx(0).TAX_PROC_FL
                        End With

                        SubModeAdd_2()
                    End If

                End If
        End Select
    End Sub

    ''' <summary>
    ''' Keeps txtJyuNo and txtSirskCd editable only while txtHtuNo is blank, for user edits in
    ''' Add_1.
    ''' </summary>
    Private Sub txtHtuNo_TextChanged(sender As Object, e As EventArgs) Handles txtHtuNo.TextChanged
        ' m_bEventPass is True while other handlers change text in code, so only user typing gets
        ' here.
        If Not (m_bEventPass) AndAlso m_Mode = MyMode.Add_1 Then

            'プログラムによる変更ではない且つ新規モードの場合
            If gunySIR_HISSU_HTUNO <> FKDef.genmKyokaKbn.Ari Then
                ' Raised around the ReadOnly changes so nested handlers see a programmatic change.
                m_bEventPass = True

                If Trim(txtHtuNo.Text) = "" Then
                    '発注Noがブランクの場合、注文Noを任意入力
                    '仕入先を任意入力
                    txtJyuNo.ReadOnly = False
                    txtSirskCd.ReadOnly = False
                Else
                    '発注Noが入力されている場合、注文Noを読み取り専用
                    '仕入先を読み取り専用

                    txtJyuNo.ReadOnly = True
                    txtSirskCd.ReadOnly = True
                End If

                m_bEventPass = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless the user changed the text; the number is checked against m_clsHtu only
    ''' in Add_1.
    ''' </summary>
    Private Sub txtHtuNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtHtuNo.Validating
        '検索条件設定用
        Dim bl_rtn As String = ""
        Dim nsql_rtn As Integer
        Dim ShR_HTUxxx As New List(Of CLS_D21_Htu.gtypHtuHd)     '取得データ用構造体

        If txtHtuNo.Modified = True Then

            If m_Mode = MyMode.Add_1 Then	'新規モードのときチェック

                If txtHtuNo.Text <> "" Then
                    ' Exact match on the typed number, newest DEN_YMD then highest HDATA_NO first,
                    ' so index 0 is the latest row.
                    With m_clsHtu.m_Joken
                        .Initialize()
                        .HtuNo_Fr = CStr(txtHtuNo.Text)
                        .HtuNo_To = CStr(txtHtuNo.Text)
                        .OrderBy = "HH.DEN_YMD DESC, HH.HDATA_NO DESC"
                    End With

                    ' A return of 0 means rows matched; otherwise the fields are cleared, and only
                    ' values other than 15 show bl_rtn.
                    nsql_rtn = m_clsHtu.GetDenpyoLst(ShR_HTUxxx, bl_rtn, True)
                    If nsql_rtn = 0 Then

                        '該当データが存在する
                        Dim j As Integer = 0
                        ' With several matches ShowSansyoForHtuNo is given the list and j, which
                        ' otherwise stays at the newest row.
                        If ShR_HTUxxx.Count > 1 Then
                            ShowSansyoForHtuNo(ShR_HTUxxx, j)
                        End If

                        With ShR_HTUxxx(j)
                            txtHtuNo.Text = .HTU_NO
                            ' The guard keeps txtJyuNo_TextChanged from locking txtHtuNo while
                            ' txtJyuNo is filled from the record.
                            m_bEventPass = True
                            txtJyuNo.Text = .JYU_NO
                            txtJyuNo.Modified = False
                            txtJyuNo.ReadOnly = True
                            m_bEventPass = False
                            ' This path sets txtJyuNo.ReadOnly but leaves txtSirskCd.ReadOnly as
                            ' it is.
                            txtSirskCd.Text = .SIRSK_CD
                            txtSirskCd.Modified = False
                            txtSirskNm1.Text = .SIRSK_NM1
                            txtSirskNm2.Text = .SIRSK_NM2
                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                        End With
                        With m_Target
                            .HDATA_NO = ShR_HTUxxx(j).HDATA_NO
                            .JDATA_NO = ShR_HTUxxx(j).JDATA_NO
                            .GENKAKE_FL = ShR_HTUxxx(j).GENKAKE_FL
                            .TAX_PROC_FL = ShR_HTUxxx(j).TAX_PROC_FL
                        End With

                    Else
                        ' Unknown number: the supplier fields, tax combo and all of m_Target are
                        ' reset, not only the order keys.
                        txtHtuNo.Text = ""
                        m_bEventPass = True
                        txtJyuNo.Text = ""
                        m_bEventPass = False
                        txtSirskCd.Text = ""
                        txtSirskCd.Modified = False
                        txtSirskNm1.Text = ""
                        txtSirskNm2.Text = ""
                        SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                        m_Target.Initialize()

                        If nsql_rtn <> 15 Then
                            MessageBox.Show(bl_rtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                    End If

                Else
                    ' An emptied box clears only txtJyuNo and zeroes HDATA_NO and JDATA_NO; the
                    ' supplier fields and flags are kept.
                    txtHtuNo.Text = ""
                    m_bEventPass = True
                    txtJyuNo.Text = ""
                    m_bEventPass = False
                    With m_Target
                        .HDATA_NO = 0
                        .JDATA_NO = 0
                    End With

                End If

            End If

            ' Cleared last so the next focus change without edits skips the query.
            txtHtuNo.Modified = False
        End If
    End Sub

    Private Sub txtJyuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtJyuNo.KeyDown
        ' Receives the record picked in the lookup dialog; only index 0 is read.
        Dim ShR_JYUxxx As New List(Of FK03Jyu.gtypFK03Jyu)                            '受注データ参照戻り用（変数領域）
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter never resolves anything here; it only moves focus, and validation runs on
                ' the focus change.
                e.Handled = True
                Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)

            Case Keys.Space, Keys.F4           '参照キー（SPACE,F4）
                ' The lookup is offered only while the box is editable.
                If txtJyuNo.ReadOnly = False Then
                    e.Handled = True

                    Dim nSansyoRtn As Integer = FK03Jyu.ShowSansyo(Me, ShR_JYUxxx, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False,
                                                                   FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If nSansyoRtn = 0 Then

                        With ShR_JYUxxx(0)
                            ' Set without m_bEventPass, so in Add_1 txtJyuNo_TextChanged runs and
                            ' locks txtHtuNo once a number is filled in.
                            txtJyuNo.Text = .JYU_NO
                            txtJyuNo.Modified = False
                        End With
                        ' Only JDATA_NO is taken; the supplier and order fields are left
                        ' unchanged.
                        m_Target.JDATA_NO = ShR_JYUxxx(0).JDATA_NO
                    End If

                End If
        End Select
    End Sub

    ''' <summary>
    ''' In Add_1, user edits lock txtHtuNo while txtJyuNo holds text and unlock it when txtJyuNo is
    ''' blank again, so the two numbers are not both typed by hand.
    ''' </summary>
    Private Sub txtJyuNo_TextChanged(sender As Object, e As EventArgs) Handles txtJyuNo.TextChanged
        If Not (m_bEventPass) AndAlso m_Mode = MyMode.Add_1 Then

            If Trim(txtJyuNo.Text) = "" Then
                txtHtuNo.ReadOnly = False
            Else
                txtHtuNo.ReadOnly = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Does nothing unless the user changed the text; the number is checked against m_clsJyu only
    ''' in Add_1.
    ''' </summary>
    Private Sub txtJyuNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtJyuNo.Validating
        '検索条件設定用
        Dim bl_rtn As String = ""
        Dim nsql_rtn As Integer
        Dim ShR_JYUxxx As New List(Of CLS_D06_Jyu.gtypJyuHd)     '取得データ用構造体

        If txtJyuNo.Modified = True Then
            If m_Mode = MyMode.Add_1 Then	'新規モードのときチェック

                If txtJyuNo.Text <> "" Then
                    ' Exact match on the typed number, newest DEN_YMD then highest JDATA_NO first,
                    ' so index 0 is the latest row.
                    With m_clsJyu.m_Joken
                        .Initialize()
                        .JyuNo_Fr = CStr(txtJyuNo.Text)
                        .JyuNo_To = CStr(txtJyuNo.Text)
                        .OrderBy = "JH.DEN_YMD DESC, JH.JDATA_NO DESC"
                    End With

                    ' A return of 0 means rows matched; otherwise JDATA_NO is zeroed, and only
                    ' values other than 15 show bl_rtn.
                    nsql_rtn = m_clsJyu.GetDenpyoLst(ShR_JYUxxx, bl_rtn, True)
                    If nsql_rtn = 0 Then

                        '該当データが存在する
                        Dim j As Integer = 0
                        ' With several matches ShowSansyoForJyuNo is given the list and j, which
                        ' otherwise stays at the newest row.
                        If ShR_JYUxxx.Count > 1 Then
                            ShowSansyoForJyuNo(ShR_JYUxxx, j)
                        End If

                        With ShR_JYUxxx(j)
                            txtJyuNo.Text = .JYU_NO
                        End With
                        m_Target.JDATA_NO = ShR_JYUxxx(j).JDATA_NO

                    Else
                        ' An unknown number blanks the box, which in Add_1 unlocks txtHtuNo
                        ' through txtJyuNo_TextChanged.
                        txtJyuNo.Text = ""
                        m_Target.JDATA_NO = 0

                        If nsql_rtn <> 15 Then
                            MessageBox.Show(bl_rtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                Else
                    txtJyuNo.Text = ""
                    m_Target.JDATA_NO = 0
                End If


            End If

            ' Cleared last so the next focus change without edits skips the query.
            txtJyuNo.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the maintenance program for this master with the trimmed current code, but only when
    ''' FK01_Kengen_CanUse allows m_nKyokaKbn_SirMst.
    ''' </summary>
    Private Sub txtSirskCd_DoubleClick(sender As Object, e As EventArgs) Handles txtSirskCd.DoubleClick
        'マスタメンテナンス起動
        If FK01_Kengen_CanUse(m_nKyokaKbn_SirMst) Then
            KickMstExe_NoWait("仕入先登録",
                              C_SIRMST_PGID, C_SIRMST_EXENAME,
                              txtSirskCd.Text.Trim)
        End If
    End Sub

    Private Sub txtSirskCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSirskCd.KeyDown
        'マスタ関連の項目では表示している値に対して処理が発生することが多いため保持しておく
        Dim sSirskCd As String = txtSirskCd.Text

        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter resolves the code only in Add_1 while the box is editable; otherwise it
                ' falls through to the focus move below.
                If m_Mode = MyMode.Add_1 AndAlso
                 Not (txtSirskCd.ReadOnly) Then
                    e.Handled = True
                    ' Validation may blank an unknown code, so the empty check below also catches
                    ' codes that did not match.
                    txtSirskCd_Validating(sender, Nothing)
                    If Trim(txtSirskCd.Text) = "" Then
                        ' Stores the text as typed before validation blanked it, in
                        ' gusrFK02_SirskCdTop, right before the search dialog is called.
                        gusrFK02_SirskCdTop = sSirskCd

                        '仕入先検索
                        If FK02_Search_Sirsk(txtSirskCd.Text, True, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                            If GetSirskStruct(gusrFK02_Sirsk.SIRSK_CD, "",
                                      MstDef.defFindSiyoKbn.SiyoOn) = 0 Then

                                With m_Sirsk
                                    txtSirskCd.Text = .CD
                                    txtSirskCd.Modified = False
                                    txtSirskNm1.Text = .NM1.Trim
                                    txtSirskNm2.Text = .NM2.Trim
                                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                End With
                                ' The supplier's flags replace those in m_Target so the next step
                                ' uses this supplier's values.
                                m_Target.GENKAKE_FL = m_Sirsk.GENKAKE_FL
                                m_Target.TAX_PROC_FL = m_Sirsk.TAX_PROC_FL
                            End If
                        End If
                    End If


                    ' Any non-empty code, typed or searched, moves the form into SubModeAdd_2.
                    If Trim(txtSirskCd.Text) <> "" Then
                        SubModeAdd_2()
                    End If
                End If

                ' Reached when Enter was not taken above, so focus simply moves on.
                If e.Handled = False Then
                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End If

            ' F3 opens the same maintenance program as a double-click, under the same permission
            ' check.
            Case Keys.F3
                'マスタメンテナンス起動
                If FK01_Kengen_CanUse(m_nKyokaKbn_SirMst) Then
                    e.Handled = True
                    KickMstExe_NoWait("仕入先登録",
                                      C_SIRMST_PGID, C_SIRMST_EXENAME,
                                      txtSirskCd.Text.Trim)
                End If

            ' Space/F4 searches from the current text whenever the box is editable; a hit fills
            ' the supplier and calls SubModeAdd_2 without checking the mode.
            Case Keys.Space, Keys.F4           '参照キー（SPACE,F4）

                If txtSirskCd.ReadOnly = False Then

                    e.Handled = True
                    gusrFK02_SirskCdTop = sSirskCd

                    If FK02_Search_Sirsk(txtSirskCd.Text, True, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                        If GetSirskStruct(gusrFK02_Sirsk.SIRSK_CD, "",
                                  MstDef.defFindSiyoKbn.SiyoOn) = 0 Then

                            With m_Sirsk
                                txtSirskCd.Text = .CD.Trim
                                txtSirskCd.Modified = False
                                txtSirskNm1.Text = .NM1.Trim
                                txtSirskNm2.Text = .NM2.Trim
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                            End With
                            m_Target.GENKAKE_FL = m_Sirsk.GENKAKE_FL
                            m_Target.TAX_PROC_FL = m_Sirsk.TAX_PROC_FL
                            SubModeAdd_2()
                        End If
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Loads m_Sirsk for a changed code and copies its names and tax setting; only a hit updates
    ''' GENKAKE_FL and TAX_PROC_FL in m_Target, so a miss or blank leaves the earlier flags there.
    ''' </summary>
    Private Sub txtSirskCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSirskCd.Validating
        If txtSirskCd.Modified = True Then

            If txtSirskCd.Text <> "" Then
                If GetSirskStruct(txtSirskCd.Text, "",
                                  MstDef.defFindSiyoKbn.SiyoOn) = 0 Then

                    With m_Sirsk
                        txtSirskCd.Text = .CD.Trim
                        txtSirskNm1.Text = .NM1.Trim
                        txtSirskNm2.Text = .NM2.Trim
                        SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                    End With

                    m_Target.GENKAKE_FL = m_Sirsk.GENKAKE_FL
                    m_Target.TAX_PROC_FL = m_Sirsk.TAX_PROC_FL
                Else
                    ' Unknown code: the code and names are blanked and the tax combo goes back to
                    ' SeiqSoto.
                    txtSirskCd.Text = ""
                    txtSirskNm1.Text = ""
                    txtSirskNm2.Text = ""
                    SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                End If
            Else
                txtSirskCd.Text = ""
                txtSirskNm1.Text = ""
                txtSirskNm2.Text = ""
                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
            End If

            ' Cleared last so the next focus change without edits skips the lookup.
            txtSirskCd.Modified = False
        End If
    End Sub

    Private Sub cboTaxProcFl_KeyDown(sender As Object, e As KeyEventArgs) Handles cboTaxProcFl.KeyDown
        ' Keys are ignored while the list is dropped down, so an Enter there is left to the combo
        ' itself.
        If GetCustomControlIsDroppedDown(sender) = False Then
            Select Case e.KeyCode
                Case Keys.Enter
                    ' In Add_1, Enter here moves the form into SubModeAdd_2 even when no order
                    ' number or supplier was resolved; other modes just move focus.
                    If m_Mode = MyMode.Add_1 Then
                        e.Handled = True
                        SubModeAdd_2()
                    Else
                        e.Handled = True
                        Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                    End If
            End Select
        End If

    End Sub
End Class
