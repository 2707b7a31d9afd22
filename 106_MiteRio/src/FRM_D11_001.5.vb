' Event handlers for a slip-editing form. They cover the tax-processing combo, the posting check
' box, and the slip and delivery dates. Date edits recalculate the closing date and the dependent
' dates. The rest handle the closing-date help text, staff-code lookup, a receivable calculation
' with an optional breakdown dialog, and a dialog that changes the tax-processing flag. The
' handlers share form state: m_Target, m_Toksk, m_Seqsk, m_Tanto and the per-rate totals in
' g_TotalByZeirit. Edits that change saved values call ChangeKosinBtnStateToCanUse to enable the
' update button. The tax dialog swaps its input and result through MDL_Main globals.
Imports System.ComponentModel
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports LornefenCrystal
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "定数宣言"
#End Region


#Region "アプリケーション内共通定数、変数、型"

#Region "アプリケーション内共通定数"

#End Region

#Region "アプリケーション内で１個しかないフォーム内共通変数"

    '対象レコード


    '得意先レコード

    'T_UKEIREの得意先セグメント

    '初期処理 事業コード退避

    'ADD 2002/07/22 締日取得時の引数に

#End Region
#End Region

#Region "その他"
    '2007/05/17 回収方法複数対応
#End Region

#Region "コントロール"
#End Region


#Region "Formのイベント"


#End Region

    'ADD START 2014.01.31 内税変換対応 20140214_LP_B_14.docx No.8
    Private Sub cboTaxProcFl_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboTaxProcFl.KeyDown
        ' Enter is acted on only while the drop-down list is closed, so Enter inside an open list
        ' still just picks an item.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            Select Case e.KeyCode
                Case Keys.Enter
                    ' In mode Add_1, Enter switches the form to the next add stage through
                    ' SubModeAdd_2 instead of moving focus; in other modes focus moves forward, or
                    ' backward with Shift held.
                    If m_Mode = MyMode.Add_1 Then
                        e.Handled = True
                        ' モードをニュートラルにする
                        SubModeAdd_2()
                    Else
                        e.Handled = True
                        SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                    End If
            End Select
        End If
    End Sub

    Private Sub cboTaxProcFl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTaxProcFl.SelectedIndexChanged
        ' The chosen item's Tag becomes the record's tax flag at once; GetSaikenInfo and the
        ' tax-change button read m_Target.TAX_PROC_FL later.
        m_Target.TAX_PROC_FL = cboTaxProcFl.SelectedItem.Tag
    End Sub

    ''' <summary>
    ''' Any change of the check state enables the update button; GetSaikenInfo also reads this box
    ''' to decide whether slip tax is added to the balances.
    ''' </summary>
    Private Sub chkKeijoFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkKeijoFl.CheckedChanged
        '2018/01/11 RSV2対応(PGID=FK62) ADD ------------------------------------------------------------------- START
        ChangeKosinBtnStateToCanUse()
        '2018/01/11 RSV2対応(PGID=FK62) ADD --------------------------------------------------------------------- END
    End Sub

    Private Sub chkKeijoFl_EnabledChanged(sender As Object, e As EventArgs) Handles chkKeijoFl.EnabledChanged
        ' A disabled box takes the shared locked colour so it looks like the other read-only
        ' controls.
        With chkKeijoFl
            If .Enabled = True Then
                .BackColor = Color.Transparent
            Else
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

    Private Sub txtDenYmd_Validated(sender As Object, e As EventArgs) Handles txtDenYmd.Validated
        ' vMsg doubles as an output: when FK01_CalcSimeYmd returns 0 it holds the computed closing
        ' date, not an error text.
        Dim vMsg = ""

        ' Runs only after a real edit; Modified is cleared at the end, so a later Validated
        ' without typing does nothing.
        If txtDenYmd.Modified Then
            If Trim(txtDenYmd.Text) <> "" Then
                ' The closing date is derived from the slip date, the customer's SIME_TYPE and the
                ' stored closing-date arguments; on a nonzero return the closing-date box keeps
                ' its old value.
                If FK01.FK01_CalcSimeYmd(txtDenYmd.Text, m_Toksk.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, vMsg) = 0 Then
                    txtSimeYmd.Text = vMsg
                End If
            End If
            ' The delivery date always copies the slip date, even when blank, before both dates
            ' are passed to ResetKjnDate and the editor is refreshed from the current cell.
            txtHaitYmd.Text = txtDenYmd.Text
            '2018/01/11 RSV2対応(PGID=FK62) ADD ------------------------------------------------------------------- START
            Me.ResetKjnDate(txtDenYmd.Text, txtHaitYmd.Text, True, True, True)

            Me.EditorUpdateFromCell()
            txtDenYmd.Modified = False
        End If
    End Sub
    'MOD START 2014.01.31 内税変換対応 20140214_LP_B_14.docx No.8

    Private Sub txtSimeYmd_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSimeYmd.MouseEnter
        Dim ret As Integer
        Dim vKensu As String = ""
        Dim vSetumei As String = ""

        ' On a 0 return vSetumei holds the collection-method text for this closing date; on any
        ' other return vKensu is shown instead.
        ret = FK01.FK01_CheckSimeYmd(txtSimeYmd.Text,
                                     m_SimeYmdChkArgs,
                                     m_sKaisyuCd,
                                     vSetumei,
                                     vKensu)

        If ret = 0 Then
            ' A blank result gets a fixed "no collection method set" text; otherwise a heading
            ' line is placed above the text.
            If vSetumei.Trim = "" Then
                vSetumei = "この締日の回収方法は設定されていません"
            Else
                vSetumei = "<この締日の回収方法>" & vbCrLf & vSetumei
            End If
        Else
            vSetumei = vKensu
        End If

        Me.lblSetumei.Text = vSetumei

    End Sub

    Private Sub txtSimeYmd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSimeYmd.MouseLeave
        ' Leaving the box restores the help text for the focused control and the current grid row
        ' and column.
        ShowSetumei(Me.ActiveControl.Name, m_curRow, m_curCol)
    End Sub


    Private Sub txtHaitYmd_Validated(sender As Object, e As EventArgs) Handles txtHaitYmd.Validated
        ' Unlike the slip-date handler, this neither recalculates the closing date nor copies a
        ' date; it only recomputes the dependent dates after an edit.
        If txtHaitYmd.Modified Then
            '2018/01/11 RSV2対応(PGID=FK62) ADD ------------------------------------------------------------------- START
            Me.ResetKjnDate(txtDenYmd.Text, txtHaitYmd.Text, True, True, True)

            Me.EditorUpdateFromCell()
            txtHaitYmd.Modified = False
        End If
        'MOD END 2014.01.31 内税変換対応 20140214_LP_B_14.docx No.8
    End Sub

    ''' <summary>
    ''' Returns 0 on success and -255 on any failure, filling PO_usrSaiken with a clone only on
    ''' success. It builds the query conditions from the billing record m_Seqsk and the customer's
    ''' tax rounding flag. It then calls CalcTokskSaiken, adjusts the balances with this slip's tax,
    ''' and optionally shows the breakdown dialog.
    ''' </summary>
    Private Function GetSaikenInfo(ByVal PI_ShowUtiwake As Boolean, Optional ByRef PO_usrSaiken As FK20.typFK20Saiken = Nothing) As Integer

        Dim ret As Integer = -255
        Dim vMsg As String = ""
        Dim FRM_FK20_Uriage As FRM_FK20_URI = Nothing
        Dim usrSaiken As FK20.typFK20Saiken


        Try

            usrSaiken = Nothing

            usrSaiken.Initialize_Joken()

            '請求セグメント（初期条件）
            usrSaiken.SeqskCd = m_Seqsk.SEQSK_CD
            usrSaiken.SeqskRm = m_Seqsk.SEQSK_RM
            usrSaiken.SousaiSirskCd = m_Seqsk.SOUSAI_SIRSK_CD

            '除外データＮＯ
            usrSaiken.JogaiJDataNo = 0
            ' The sales record whose number equals this slip's DATA_NO is excluded from the
            ' aggregation; the journal and receipt exclusions are 0.
            usrSaiken.JogaiUriDataNo = m_Target.DATA_NO
            usrSaiken.JogaiNykDataNo = 0

            usrSaiken.YSN_T_DAY = m_Seqsk.YSN_T_DAY
            usrSaiken.YSN_T_GAK = m_Seqsk.YSN_T_GAK
            usrSaiken.YSN_R_DAY = m_Seqsk.YSN_R_DAY
            usrSaiken.YSN_R_GAK = m_Seqsk.YSN_R_GAK

            '2006/05/19
            usrSaiken.TAX_HSU_FL = m_Toksk.TAX_HSU_FL         '税端数

            ' The slip date is the calculation date. On failure the jump to Exit_Function still
            ' runs Finally, which shows the prefixed message, and ret stays -255.
            If FK20.CalcTokskSaiken(txtDenYmd.Text, usrSaiken, vMsg) <> 0 Then
                vMsg = "得意先債権情報の失敗しました。" & vbCrLf & vbCrLf & vMsg
                GoTo Exit_Function
            End If

            '2018/10/19 NOTE:売上修正 カスタマイズ　START
            '掛前残が売掛一般残の場合売掛金が正しくない可能性があるため修正
            usrSaiken.UrikkZan = usrSaiken.UrikkZan_Other    '売掛一般残

            'MOD START 2014.01.31 内税変換対応 20140214_LP_B_14.docx No.8
            ''消費税を計算して加算する(売掛一般残)
            If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Kake AndAlso chkKeijoFl.Checked = True Then
                ' Only for a credit slip with posting checked, each tax-rate total adds ZEI+ZEIOFF
                ' when the flag is DenMeisaiSoto, otherwise IKKATUZEI+ZEIOFF. With totals ZEI 80
                ' and 100, ZEIOFF 0, a UrikkZan_Other of 1000 gives UrikkZan 1180.
                For cnt = 0 To g_TotalByZeirit.Count - 1
                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                        usrSaiken.UrikkZan += g_TotalByZeirit(cnt).ZEI + g_TotalByZeirit(cnt).ZEIOFF

                    Else
                        usrSaiken.UrikkZan += g_TotalByZeirit(cnt).IKKATUZEI + g_TotalByZeirit(cnt).ZEIOFF

                    End If
                Next
            End If
            'MOD END 2014.01.31 内税変換対応 20140214_LP_B_14.docx No.8

            usrSaiken.UrikkSaiken = usrSaiken.UrikkZan + usrSaiken.MiotiUkete   '売掛債権額（未消込額を加味）

            ' MukeZan is reset from MukeZan_Other before its own tax loop, so repeated calls never
            ' add the tax twice.
            usrSaiken.MukeZan = usrSaiken.MukeZan_Other           '掛前受残金

            'MOD START 2014.01.31 内税変換対応 20140214_LP_B_14.docx No.8
            ''消費税を計算して加算する(掛前受残金)
            If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Mae AndAlso chkKeijoFl.Checked = True Then
                ' Same per-rate tax addition as above, applied to MukeZan when the slip is of the
                ' Mae kind and posting is checked.
                For cnt = 0 To g_TotalByZeirit.Count - 1
                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                        usrSaiken.MukeZan += g_TotalByZeirit(cnt).ZEI + g_TotalByZeirit(cnt).ZEIOFF

                    Else
                        usrSaiken.MukeZan += g_TotalByZeirit(cnt).IKKATUZEI + g_TotalByZeirit(cnt).ZEIOFF

                    End If
                Next
            End If
            'MOD END 2014.01.31 内税変換対応 20140214_LP_B_14.docx No.8
            '2018/10/19 NOTE:売上修正 カスタマイズ END

            usrSaiken.JunUrikkSaiken = usrSaiken.UrikkSaiken - usrSaiken.KaikkSaimu - usrSaiken.MukeZan

            '営業債権額
            usrSaiken.EigyoSaiken = usrSaiken.JunUrikkSaiken + usrSaiken.JyuZan

            'ADD START 2014.01.31 内税変換対応 20140214_LP_B_14.docx No.8
            '伝票入力(売掛／売上)の場合
            If PI_ShowUtiwake = True Then
                ' The totals shown use JunUrikkSaiken = UrikkSaiken − KaikkSaimu − MukeZan and
                ' EigyoSaiken = JunUrikkSaiken + JyuZan. For example, 1180 − 200 − 100 = 880, plus
                ' JyuZan 50 gives 930. The dialog is disposed and set to Nothing here, so Finally
                ' does not dispose it again.
                FRM_FK20_Uriage = New FRM_FK20_URI(usrSaiken)
                FRM_FK20_Uriage.ShowDialog(Me)
                FRM_FK20_Uriage.Dispose()
                FRM_FK20_Uriage = Nothing
            End If
            'ADD END 2014.01.31 内税変換対応 20140214_LP_B_14.docx No.8
            '呼び元に返す
            PO_usrSaiken = usrSaiken.Clone

            ' Reached only when no step failed; an exception skips it and leaves -255.
            ret = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this form
            ' class and method.
            Dim objStackTrace As New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            vMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod.Name

        Finally

            '親画面破棄
            If FRM_FK20_Uriage IsNot Nothing Then
                ' Covers only an exception thrown while the dialog was open; errors during
                ' disposal are swallowed.
                Try
                    FRM_FK20_Uriage.Dispose()
                    FRM_FK20_Uriage = Nothing
                Catch ex As Exception

                End Try
            End If

            'エラーメッセージの表示
            If vMsg <> "" Then
                ' One message box serves both a calculation failure and an exception; on success
                ' vMsg is empty and nothing is shown.
                MessageBox.Show(vMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

        ' Reached both after a normal End Try and from the GoTo on calculation failure.
        GetSaikenInfo = ret


    End Function

    Private Sub txtTanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTanCd.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Enter only moves focus; Shift+Enter moves backward.
                SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                Exit Sub

            Case Keys.Space, Keys.F4
                ' Space and F4 open the staff search unless the box is read-only, in which case
                ' the key is left to the control.
                If txtTanCd.ReadOnly Then Exit Select

                e.Handled = True

                ' The search is limited by the business unit code saved at start-up; a nonzero
                ' return means nothing was chosen and all values stay as they were.
                If FK02.FK02_Search_Tanto(txtTanCd.Text,
                                          True,
                                          FK02.FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) <> 0 Then
                    Exit Select
                End If

                ' The update button is enabled only when the picked code differs from the one
                ' typed.
                If txtTanCd.Text <> FK02.gusrFK02_Tanto.TAN_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If
                ' The search result lives in the shared FK02.gusrFK02_Tanto, so it is copied into
                ' m_Tanto before anything else can run a search.
                m_Tanto = FK02.gusrFK02_Tanto

                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    txtTanCd.Modified = False
                    lblTanRm.Text = .TAN_RM
                    lblJigyouRm.Text = .JIGYOU_RM

                    '表示事業所区分ｺｰﾄﾞ再設定
                    txtTanCd_Validating(txtTanCd, Nothing)
                End With
        End Select

    End Sub

    Private Sub txtTanCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating
        If txtTanCd.Modified Then
            If txtTanCd.Text <> "" Then
                ' Typed codes are checked without the business-unit filter that the key search
                ' uses; an unknown or empty code clears m_Tanto and all three texts.
                If FK02.FK02_Search_Tanto(txtTanCd.Text,
                                          False,
                                          FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then

                    m_Tanto = FK02.gusrFK02_Tanto

                    With m_Tanto
                        txtTanCd.Text = .TAN_CD
                        lblTanRm.Text = .TAN_RM
                        lblJigyouRm.Text = .JIGYOU_RM
                    End With
                Else
                    m_Tanto.Initialize()

                    txtTanCd.Text = ""
                    lblTanRm.Text = ""
                    lblJigyouRm.Text = ""
                End If
            Else
                m_Tanto.Initialize()

                txtTanCd.Text = ""
                lblTanRm.Text = ""
                lblJigyouRm.Text = ""
            End If
            ' Clearing Modified makes the check run once per edit.
            txtTanCd.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' The closing type and the current tax flag are passed to FRM_D11_009 through MDL_Main
    ''' globals, and after OK the chosen flag is read back from g_nTaxProcFl.
    ''' </summary>
    Private Sub btnChangeTaxProcFl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim vMsg As String = ""
        ' The old flag is saved because m_Target.TAX_PROC_FL is overwritten before
        ' RefreshHdAndBd_on_TaxProcFlChanged, which needs the previous value.
        Dim vTaxProcFlBak As FKDef.genmTaxProcFl
        Dim FRM_Chg_Zei As FRM_D11_009 = Nothing
        Dim bolInitErrFlg = False

        Try
            '2015.11.17 課税区分変更時処理
            '処理中に自身の更新を行うため、判定用に変更前の課税区分を保持する
            vTaxProcFlBak = m_Target.TAX_PROC_FL

            MDL_Main.g_nSimeType = m_Toksk.SIME_TYPE
            MDL_Main.g_nTaxProcFl = m_Target.TAX_PROC_FL

            FRM_Chg_Zei = New FRM_D11_009
            FRM_Chg_Zei.ShowDialog(Me)

            If FRM_Chg_Zei.DialogResult = System.Windows.Forms.DialogResult.OK Then
                ' Nothing changes unless the dialog ended with OK and the chosen flag differs from
                ' the current one.
                If MDL_Main.g_nTaxProcFl <> m_Target.TAX_PROC_FL Then
                    m_Target.TAX_PROC_FL = MDL_Main.g_nTaxProcFl
                    '2018/01/11 RSV2対応(PGID=FK62) ADD ------------------------------------------------------------------- START
                    ChangeKosinBtnStateToCanUse()
                    ' A failed refresh sets bolInitErrFlg. Finally then disposes the dialog,
                    ' switches to InitErr mode, shows the error, and asks the user to close the
                    ' screen and reopen it from the menu.
                    If RefreshHdAndBd_on_TaxProcFlChanged(vTaxProcFlBak, vMsg) <> 0 Then
                        bolInitErrFlg = True
                        GoTo Exit_Sub
                    End If
                    '2018/01/11 RSV2対応(PGID=FK62) ADD --------------------------------------------------------------------- END
                End If
            End If

            ' Disposed here on the normal path; Finally handles only the exception and GoTo paths.
            FRM_Chg_Zei.Dispose()
            FRM_Chg_Zei = Nothing

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            vMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod.Name

        Finally

            If FRM_Chg_Zei IsNot Nothing Then
                Try
                    FRM_Chg_Zei.Dispose()
                    FRM_Chg_Zei = Nothing
                Catch ex As Exception

                End Try
            End If

            '初期処理内で処理を行った場合
            If bolInitErrFlg = True Then
                '画面制御【終了】
                SubChangeMode(MyMode.InitErr)
            End If

            'エラーメッセージの表示
            If vMsg <> "" Then
                MessageBox.Show(vMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' This second message comes after the error text, so the user sees the cause before
            ' the restart instruction.
            If bolInitErrFlg = True Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf &
                                 "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Sub:

    End Sub

End Class
