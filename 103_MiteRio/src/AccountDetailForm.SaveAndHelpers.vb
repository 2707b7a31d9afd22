' Handles the save path of the account-detail form. SubOkSyori disables the form, runs ErrCheck,
' and on success copies the debit and credit control values into the selected record of
' DenBnrRecords(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx). It then sets g_bC83_OkClick and closes the
' form. ShowSetumei puts per-control help text in lblSetumei, using the split-account texts held
' in m_BunKmkSetumei. SetChildCtrlEnabled and InitChildCtrlModified walk container trees
' recursively, and ChangeOkBtnStateToCanUse enables OK only while m_CanEdit allows editing.
Imports GrapeCity.Win.Editors
Partial Public Class AccountDetailForm
    Inherits System.Windows.Forms.Form

#Region "コントロール"
#End Region

#Region "定数"
#End Region

#Region "変数"
#End Region

#Region "汎用関数"

    ''' <summary>
    ''' Holds the three help texts that ShowSetumei appends for one side's split flag and its two
    ''' split-account boxes.
    ''' </summary>
    Private Structure typBunKmkSetumei2
        Dim BunFl As String      '説明
        Dim BunKmk1 As String    '説明
        Dim BunKmk2 As String    '説明
        ''' <summary>
        ''' Setting every text to "" makes ShowSetumei show only the bracketed heading until real
        ''' texts are assigned.
        ''' </summary>
        Sub Initialize()
            Me.BunFl = ""
            Me.BunKmk1 = ""
            Me.BunKmk2 = ""
        End Sub
    End Structure
    Private Structure typBunKmkSetumei
        ''' <summary>
        ''' Kari is read by the debit split controls in ShowSetumei and Kasi by the credit ones.
        ''' </summary>
        Dim Kari As typBunKmkSetumei2      '説明
        Dim Kasi As typBunKmkSetumei2      '説明
        Sub Initialize()
            Me.Kari.Initialize()
            Me.Kasi.Initialize()
        End Sub
    End Structure
    '補助科目は対象外
    Private Enum enmBunKmkDisp
        ''' <summary>
        ''' None is 0, so a variable of this enum that was never assigned reads as None.
        ''' </summary>
        None = 0
        Kari = 1
        Kasi = 2
    End Enum
    Private Enum enmBunKmkType
        None = 0
        Koza = 1
        Uri = 2
    End Enum

    '---------------------------------------------------------------------
    '　機能：説明を表示します。
    '---------------------------------------------------------------------
    Private Sub ShowSetumei(ByVal PI_CtrlName As String)

        'ラベルの初期化
        Me.lblSetumei.Text = ""

        '項目毎
        Select Case PI_CtrlName

            ' Each case compares the control's Name string, so a control that is renamed without
            ' changing its Name property still matches, and the first matching case wins.
            Case Me.txtDenpyoFl.Name
                Me.lblSetumei.Text = "【伝票区切】システムで設定します"
            Case Me.txtBmnType.Name
                Me.lblSetumei.Text = "【部門指定方法】ふくろうでは「1:勘定科目単位」固定となります。"

                '奉行伝票日付・番号
            Case Me.txtDenpyoYmd.Name
                Me.lblSetumei.Text = "【伝票日付】生成元の伝票日付を転送します"
            Case Me.txtDenpyoNo.Name
                Me.lblSetumei.Text = "【伝票番号】生成元の伝票Noを転送します"

            Case Me.chkKariBmnFl.Name
                Me.lblSetumei.Text = "【借方部門使用フラッグ】チェックON=部課マスタ.奉行部門をコンバートします。OFF=借方部門の入力可になります"
            Case Me.txtKariBmnCd.Name
                Me.lblSetumei.Text = "【借方部門】省略または勘定奉行の部門を入力して下さい"

            Case Me.chkKasiBmnFl.Name
                Me.lblSetumei.Text = "【貸方部門使用フラッグ】チェックON=部課マスタ.奉行部門をコンバートします。OFF=貸方部門の入力可になります"
            Case Me.txtKasiBmnCd.Name
                Me.lblSetumei.Text = "【貸方部門】省略または勘定奉行の部門を入力して下さい"
            Case Me.DebitAccountCodeText.Name
                Me.lblSetumei.Text = "【借方科目】勘定奉行の科目を入力して下さい"
            Case Me.CreditAccountCodeText.Name
                Me.lblSetumei.Text = "【貸方科目】勘定奉行の科目を入力して下さい"

            Case Me.chkKariHjoFl.Name
                Me.lblSetumei.Text = "【借方補助使用フラッグ】チェックON=奉行補助をコンバートします。OFF=借方補助はSPACEとして処理されます"
            Case Me.chkKasiHjoFl.Name
                Me.lblSetumei.Text = "【貸方補助使用フラッグ】チェックON=奉行補助をコンバートします。OFF=貸方補助はSPACEとして処理されます"

            Case Me.chkKariBunFl.Name
                ' The text after the heading comes from m_BunKmkSetumei, so it is only as current
                ' as whatever last filled that structure.
                Me.lblSetumei.Text = "【借方科目分割フラッグ】" & m_BunKmkSetumei.Kari.BunFl
            Case Me.txtKariBunKmkCd1.Name
                Me.lblSetumei.Text = "【借方分割科目1】" & m_BunKmkSetumei.Kari.BunKmk1
            Case Me.txtKariBunKmkCd2.Name
                Me.lblSetumei.Text = "【借方分割科目2】" & m_BunKmkSetumei.Kari.BunKmk2
            Case Me.chkKasiBunFl.Name
                Me.lblSetumei.Text = "【貸方科目分割フラッグ】" & m_BunKmkSetumei.Kasi.BunFl
            Case Me.CreditSubAccountCode1Text.Name
                Me.lblSetumei.Text = "【貸方分割科目1】" & m_BunKmkSetumei.Kasi.BunKmk1
            Case Me.CreditSubAccountCode2Text.Name
                Me.lblSetumei.Text = "【貸方分割科目2】" & m_BunKmkSetumei.Kasi.BunKmk2

            Case Me.cboKariToriskKbn.Name
                Me.lblSetumei.Text = "【借方取引先】伝区によって、リストから選択できる場合と選択できない場合があります"
            Case Me.cboKasiToriskKbn.Name
                Me.lblSetumei.Text = "【貸方取引先】伝区によって、リストから選択できる場合と選択できない場合があります"

            Case Me.txtKariGak.Name
                Me.lblSetumei.Text = "【借方金額】税込金額で受け入れます"
            Case Me.txtKasiGak.Name
                Me.lblSetumei.Text = "【貸方金額】税込金額で受け入れます"

            Case Me.txtKariZei.Name
                Me.lblSetumei.Text = "【借方消費税】内税額を集計して受け入れます"
            Case Me.txtKasiZei.Name
                Me.lblSetumei.Text = "【貸方消費税】内税額を集計して受け入れます"

            Case Me.txtKariZeiKeisan.Name
                Me.lblSetumei.Text = "【借方税計算】システムで設定します"
            Case Me.txtKasiZeiKeisan.Name
                Me.lblSetumei.Text = "【貸方税計算】システムで設定します"

            Case Me.txtKariZeiKbn.Name
                Me.lblSetumei.Text = "【借方税区分】勘定奉行の[科目体系登録]_[総勘定科目登録]_[属性登録]に従います"
            Case Me.txtKasiZeiKbn.Name
                Me.lblSetumei.Text = "【貸方税区分】勘定奉行の[科目体系登録]_[総勘定科目登録]_[属性登録]に従います"

            Case Me.txtKariJigyo.Name
                Me.lblSetumei.Text = "【借方事業区分】勘定奉行の[科目体系登録]_[総勘定科目登録]_[属性登録]に従います"
            Case Me.CreditBusinessText.Name
                Me.lblSetumei.Text = "【貸方事業区分】勘定奉行の[科目体系登録]_[総勘定科目登録]_[属性登録]に従います"

            Case Me.txtTekiyou.Name
                Me.lblSetumei.Text = "【摘要】省略時はシステムで設定しますが、入力した場合はそちらを優先します"
            Case Me.cboFusenColor.Name
                Me.lblSetumei.Text = "【付箋色】リストから選択して下さい"
            Case Me.txtFusenMoji.Name
                Me.lblSetumei.Text = "【付箋文字】全角200文字、半角400文字まで入力できます"

                'フッダー
            Case Me.btnOk.Name
                ' The footer buttons get help text too, so focusing OK or Cancel also updates the
                ' label.
                Me.lblSetumei.Text = "【OK】入力/変更内容を反映して主画面に戻ります"
            Case Me.btnCancel.Name
                Me.lblSetumei.Text = "【キャンセル】入力/変更内容を破棄して主画面に戻ります"
        End Select

    End Sub

    '---------------------------------------------------------------------
    '　機能：コントロール配下のコントロールのEnableをコントロールします。
    '
    '　返り：なし
    '---------------------------------------------------------------------
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As System.Windows.Forms.Control, ByVal PI_ChildEnabled As Boolean)
        ' Only direct children are visited here; deeper levels are reached through the Panel and
        ' GroupBox recursion below.
        For Each ctrlChild As System.Windows.Forms.Control In PI_Container.Controls
            ' TypeName gives the bare class name, so a control type that is not listed by exact
            ' name, such as a label, is left unchanged.
            Select Case TypeName(ctrlChild)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    ctrlChild.Enabled = PI_ChildEnabled
                ' The Panel or GroupBox itself keeps its own Enabled state; only the listed
                ' controls inside it are switched.
                Case "Panel", "GroupBox"
                    If ctrlChild.HasChildren = True Then
                        Call SetChildCtrlEnabled(ctrlChild, PI_ChildEnabled)
                    End If
            End Select
        Next
    End Sub

    '---------------------------------------------------------------------
    '　機能：各パラメータのコンテナー配下の
    '        入力と名の付くコントロールのModifiedプロパティーを
    '     　 Falseにします。
    '
    '　備考：第二パラメータ以降にコントロールを渡した場合も
    '        それぞれのコンテナの配下のコントロールのModifiedプロパティーを
    '        初期化します。
    '---------------------------------------------------------------------
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As System.Windows.Forms.Control)

        ' Each container passed in is handled on its own, so several panels can be reset in one
        ' call.
        For I_ As Integer = 0 To PI_Container.Length - 1
            ' Checkboxes, radios and buttons have no case here, so their state is not reset.
            For Each ctrlChild As System.Windows.Forms.Control In PI_Container(I_).Controls
                Select Case TypeName(ctrlChild)
                    Case "Ctl_GcColorText"
                        CType(ctrlChild, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(ctrlChild, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(ctrlChild, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(ctrlChild, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(ctrlChild, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If ctrlChild.HasChildren = True Then
                            ' The recursion passes one container, which becomes a one-element
                            ' ParamArray.
                            Call InitChildCtrlModified(ctrlChild)
                        End If
                End Select
            Next
        Next I_
    End Sub

    '---------------------------------------------------------------------
    'コントロールのテキストボックスや入力コンボなどが
    '入力され入力不可属性で無い場合にボタンのEnableを
    '可にする
    '---------------------------------------------------------------------
    Private Sub ChangeOkBtnStateToCanUse()
        ' When editing is not allowed, OK stays in its current state even after input changes.
        If m_CanEdit = False Then
            '入力不可の場合
            Exit Sub
        End If

        If Me.btnOk.Enabled = False Then
            Me.btnOk.Enabled = True
        End If

    End Sub

    ''' <summary>保存ボタン押下時処理</summary>
    Private Sub SubOkSyori()
        Dim sErrMsg As String = ""
        Dim ctlFcs As Control = Nothing
        Dim recBugyoKmk As JournalMaster.JournalEntry = Nothing
        Dim bOKFlg As Boolean = False
        Try
            ' Disabling the whole form stops further clicks while saving; the Finally block always
            ' enables it again.
            Me.Enabled = False

            'Err Check
            If ErrCheck(ctlFcs, sErrMsg) <> 0 Then
                ' On a failed check, ctlFcs and sErrMsg are already set, so the Finally block
                ' shows the message and moves focus to the control at fault.
                Exit Try
            End If

            'Main側にセット
            With DenBnrRecords(g_nDenBnrIdx)
                ' The row is marked as edited before the record is updated; if a later line
                ' throws, the flag has already been set.
                .EdtFlg = True

                '科目体系取得
                recBugyoKmk = .KmkLst(g_nKmkLstIdx)
                With recBugyoKmk

                    ' In VB, CInt(True) is -1, so multiplying by -1 stores 1 for checked and 0 for
                    ' unchecked.
                    .KARI_BMN_FL = CInt(chkKariBmnFl.Checked) * -1    '借方部門使用フラッグ
                    .KARI_BMN = txtKariBmnCd.Text     '借方部門コード
                    .KARI_KMK = DebitAccountCodeText.Text    '借方科目
                    .KARI_BUN_FL = CInt(chkKariBunFl.Checked) * -1    '借方科目分割フラッグ
                    .KARI_BUN_KMK1 = txtKariBunKmkCd1.Text    '借方分割科目1
                    .KARI_BUN_KMK2 = txtKariBunKmkCd2.Text    '借方分割科目2
                    .KARI_HJO_FL = CInt(chkKariHjoFl.Checked) * -1    '借方補助科目使用フラッグ
                    ' Reading SelectedItem.Tag needs an item to be selected; any exception from
                    ' this block goes to the Catch and is shown as a message, and the form stays
                    ' open.
                    .KARI_TORISK_KBN = cboKariToriskKbn.SelectedItem.Tag    '借方取引先区分　　

                    .KASI_BMN_FL = CInt(chkKasiBmnFl.Checked) * -1    '貸方部門使用フラッグ
                    .KASI_BMN = txtKasiBmnCd.Text    '貸方部門コード
                    .KASI_KMK = CreditAccountCodeText.Text    '貸方科目
                    .KASI_BUN_FL = CInt(chkKasiBunFl.Checked) * -1    '貸方科目分割フラッグ
                    .KASI_BUN_KMK1 = CreditSubAccountCode1Text.Text    '貸方分割科目1
                    .KASI_BUN_KMK2 = CreditSubAccountCode2Text.Text    '貸方分割科目2
                    .KASI_HJO_FL = CInt(chkKasiHjoFl.Checked) * -1    '貸方補助科目使用フラッグ
                    .KASI_TORISK_KBN = cboKasiToriskKbn.SelectedItem.Tag    '貸方取引先区分　　

                    .Description = txtTekiyou.Text             '摘　要
                    '新規追加
                    .FUSEN_COLOR = cboFusenColor.SelectedIndex
                    .FUSEN_MOJI = txtFusenMoji.Text

                    ' IsEdited is set to True and DelChk cleared on every successful save,
                    ' whatever fields changed.
                    .IsEdited = True
                    .DelChk = False
                End With
                ' The edited record is written back into the same list slot, so the list holds the
                ' new values even when the element was read out as a copy.
                .KmkLst(g_nKmkLstIdx) = recBugyoKmk

            End With

            ' The flag is set only after all assignments finish, so an exception leaves the form
            ' open.
            bOKFlg = True

        Catch ex As Exception
            ' Frame 0 is the method now running, so the message names SubOkSyori's type and
            ' method.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)  'メソッド呼出し元取得時
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    st.GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetMethod.Name
        Finally
            Me.Enabled = True
            ' A focus failure is caught on its own, so the message and close steps below still
            ' run.
            Try
                '選択されたコントロールをフォーカスできる状態なら
                If ctlFcs IsNot Nothing AndAlso ctlFcs.Enabled = True Then
                    '選択されたコントロールをフォーカス
                    ctlFcs.Focus()
                End If
                ctlFcs = Nothing

            Catch ex As Exception

            End Try

            ' sErrMsg holds either an ErrCheck message or the text of the exception, so both cases
            ' are shown the same way.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Closing happens only on success; a failed check or an exception leaves the dialog
            ' open.
            If bOKFlg = True Then
                'OKボタンクリックフラグＯＮ
                g_bC83_OkClick = True
                Me.Close()
            End If

        End Try
    End Sub

    ''' <summary>チェック処理</summary>
    Private Function ErrCheck(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' The function returns -255 unless every check passes, so both a failed check and an
        ' exception give a non-zero result.
        Dim iRtn As Integer = -255
        Try
            '初期化
            PO_FocusCtl = Nothing
            ' Resetting both outputs first means a pass returns no focus control and an empty
            ' message.
            PO_ErrMsg = ""

            '科目必須チェック
            If DebitAccountCodeText.Text = "" Then
                '未入力の場合は
                PO_FocusCtl = DebitAccountCodeText
                PO_ErrMsg = "借方科目を入力して下さい。"
                Exit Try
            End If
            ' Checks run in order and stop at the first failure, so with both accounts empty only
            ' the debit message is shown.
            If CreditAccountCodeText.Text = "" Then
                '未入力の場合は
                PO_FocusCtl = CreditAccountCodeText
                PO_ErrMsg = "貸方科目を入力して下さい。"
                Exit Try
            End If

            '分割科目必須チェック
            If chkKariBunFl.Checked = True Then
                'チェックONの場合は
                If txtKariBunKmkCd1.Text = "" Then
                    '未入力の場合は
                    PO_FocusCtl = txtKariBunKmkCd1
                    PO_ErrMsg = "借方分割科目を入力して下さい。"
                    Exit Try
                End If
                If txtKariBunKmkCd2.Text = "" Then
                    '未入力の場合は
                    PO_FocusCtl = txtKariBunKmkCd2
                    PO_ErrMsg = "借方分割科目を入力して下さい。"
                    Exit Try
                End If
                ' This test is reached only when both split boxes are non-empty, and it compares
                ' the exact text, so "100" and "100 " count as different accounts.
                If txtKariBunKmkCd1.Text = txtKariBunKmkCd2.Text Then
                    '同一科目を入力した場合
                    PO_FocusCtl = txtKariBunKmkCd2
                    PO_ErrMsg = "借方分割科目に同一科目を入力することはできません。"
                    Exit Try
                End If
            End If

            ' The credit split checks are the same as the debit ones and run only when the credit
            ' split flag is checked.
            If chkKasiBunFl.Checked = True Then
                'チェックONの場合は
                If CreditSubAccountCode1Text.Text = "" Then
                    '未入力の場合は
                    PO_FocusCtl = CreditSubAccountCode1Text
                    PO_ErrMsg = "貸方分割科目を入力して下さい。"
                    Exit Try
                End If
                If CreditSubAccountCode2Text.Text = "" Then
                    '未入力の場合は
                    PO_FocusCtl = CreditSubAccountCode2Text
                    PO_ErrMsg = "貸方分割科目を入力して下さい。"
                    Exit Try
                End If
                If CreditSubAccountCode1Text.Text = CreditSubAccountCode2Text.Text Then
                    '同一科目を入力した場合
                    PO_FocusCtl = CreditSubAccountCode2Text
                    PO_ErrMsg = "貸方分割科目に同一科目を入力することはできません。"
                    Exit Try
                End If
            End If

            ' The only path to 0 is through every check with no Exit Try.
            iRtn = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)  'メソッド呼出し元取得時
            ' An exception leaves iRtn at -255 and returns its text with the method's type and
            ' name, and the caller shows this message like a failed check.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    st.GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetMethod.Name
        End Try

        ' SubOkSyori treats any non-zero value as failure and uses PO_FocusCtl and PO_ErrMsg to
        ' report it.
        Return iRtn
    End Function


#End Region

End Class
