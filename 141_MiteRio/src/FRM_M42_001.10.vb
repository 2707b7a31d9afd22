' Validates supplier master input before saving, at two levels: one grid row's ledger sub-code,
' and the whole single-record form. ErrCheckItiranDaijinHjo looks the row's code up through the
' shared MDL_M42_Main.m_clsSirsk and then against a caller-supplied list of codes already taken on
' screen, using m_targetHjo as the search key. FncErrCheckKobetu runs the form checks in a fixed
' order and stops at the first failure, putting focus on the field at fault. Both functions return
' 0 on success and -255 on failure. Error text gathered in strErrMsg is shown once in Finally, and
' a No on any Yes/No prompt (default No) counts as failure.
Imports FarPoint.Win.Spread

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' 議題４６８．オンライン化対応

    '======================================================================
    '   名称：大蔵大臣補助チェック用構造体
    '   機能：一覧上から新たに採用された補助科目を表すデータ構造
    '======================================================================

    ''' <summary>
    ''' 1画面内の大蔵大臣補助での重複チェック
    ''' </summary>
    Private Function ErrCheckItiranDaijinHjo(
        ByVal PI_RowIdx As Integer,
        ByRef PI_HjoList As List(Of hjoCheck)
        ) As Integer

        Dim strErrMsg As String = ""
        Dim intRet As Integer

        Dim strDaijinHjoCd As String = ""
        Dim strMatchName As String = ""
        Dim fndRow As Integer
        ' Starts as failure; only reaching the end of the Try block sets it to 0, so every early
        ' Return and any exception report -255.
        Dim retValue As Integer = -255

        Try
            Dim spdMst As SheetView = Me.spdMaster.ActiveSheet()

            ' m_targetHjo is replaced before the FindIndex call below, which uses FindSameHjoIdx
            ' as its predicate and so searches with this row's values.
            m_targetHjo = New hjoCheck()
            m_targetHjo.hjoCd = spdMst.Cells(PI_RowIdx, 82).Text
            m_targetHjo.rowIdx = PI_RowIdx

            ' The lookup is given the supplier code from the m_cdCol column and the sub-code from
            ' column 82. A result of -100 means another supplier already holds the sub-code, and
            ' strDaijinHjoCd receives that supplier's code for the prompt.
            intRet = MDL_M42_Main.m_clsSirsk.FncCheckDaijinHjo(spdMst.Cells(PI_RowIdx, Me.m_cdCol).Text, m_targetHjo.hjoCd, strDaijinHjoCd, strErrMsg)

            If intRet = -100 Then
                '一覧上で一致した場合

                Me.Enabled = True
                ' The form is enabled and the grid focused so the prompt can be answered and the
                ' cell under question is visible in edit mode.
                Me.ActiveControl = spdMaster
                '入力モードへENTERキーを使わず移行する
                ShowEditor(PI_RowIdx, 82)
                'ユーザによる確認
                If MessageBox.Show("大蔵大臣補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & strDaijinHjoCd & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    ' A No leaves the editor open on the row so the user can change the code, and
                    ' the form stays enabled.
                    Return retValue
                Else
                    ' After Yes the editor is closed and the form is disabled again, so the check
                    ' carries on in the same state it was in before the prompt.
                    HideEditor(True)
                    Me.Enabled = False
                End If

            ElseIf intRet < 0 Then
                ' Any other negative result aborts the check. Whatever message the lookup left in
                ' strErrMsg is shown in Finally.
                Return retValue
            Else
                ' Compares against rows accepted earlier in the same pass. FindIndex gives -1 when
                ' no entry matches, so an empty list never prompts.
                fndRow = PI_HjoList.FindIndex(AddressOf Me.FindSameHjoIdx)
                If fndRow <> -1 Then
                    ' The prompt names the other row by joining the text in its columns 2 and 6,
                    ' read from the row index stored in the list entry.
                    strMatchName = spdMst.Cells(PI_HjoList(fndRow).rowIdx, 2).Text & " " & spdMst.Cells(PI_HjoList(fndRow).rowIdx, 6).Text

                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    '入力モードへENTERキーを使わず移行する
                    ShowEditor(PI_RowIdx, 82)
                    ''ユーザによる確認
                    If MessageBox.Show("大蔵大臣補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & strMatchName & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Return retValue
                    Else
                        HideEditor(True)
                        Me.Enabled = False
                    End If
                End If
            End If

            spdMst = Nothing
            retValue = 0
        Catch ex As Exception
            ' A StackTrace built here has this method as frame 0, so the warning names this class
            ' and method after the exception text.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '終了処理
            If strErrMsg <> "" Then
                ' Runs on both the error path and the exception path, but not after a No answer,
                ' because strErrMsg stays empty in that case.
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return retValue
    End Function


    '   機能：仕入先個別のエラーチェック
    '   返値：0:正常　MINUS:エラーあり
    Private Function FncErrCheckKobetu() As Integer

        Dim strErrMsg As String = ""
        Dim intRet As Integer
        ' A fresh instance on the main connection is used only for the duplicate-key lookup. The
        ' later checks go through the shared instance, which holds the loaded record in myData.
        Dim clsSirsk As New CLS_M42_Sirsk(FK01.gcnnMain)
        Dim retValue As Integer = -255
        Try

            '新規登録の場合
            If lblMode.Text = "新規" Then
                '入力されている主キーで検索
                intRet = clsSirsk.GetOneSirsk(txtCd.Text, strErrMsg, MstDef.defFindSiyoKbn.All)

                '予期せぬエラー
                If intRet < 0 Then
                    Return retValue
                Else
                    '指定されたコードは既に登録されている
                    If intRet = 0 Then
                        strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                   "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & "画面に同じｺｰﾄﾞの仕入先が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & "一度、画面を閉じてから再度開いてください。"
                        Me.ActiveControl = txtCd
                        Return retValue
                    Else
                        ' -100 from this call means a code that differs only in letter case is
                        ' already stored. Other negative results keep whatever message the call
                        ' produced.
                        intRet = MDL_M42_Main.m_clsSirsk.CheckCd_Lower(txtCd.Text, strErrMsg)
                        If intRet < 0 Then
                            If intRet = -100 Then
                                strErrMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                                Me.ActiveControl = Me.txtCd
                            End If
                            Return retValue
                        End If
                    End If
                End If
            ElseIf lblMode.Text = "修正" Then
                ' Applies only when the parent-payee box is being cleared on a record that is
                ' stored as a parent. FncCheckOyaSiyo fills strChkMsg with the suppliers that
                ' still point to it, and that list goes into the message.
                If chkOyaFl.Checked = False _
                       And MDL_M42_Main.m_clsSirsk.myData.OYA_FL = FKDef.genmOyaFl.Oya Then
                    Dim strChkMsg As String = ""
                    intRet = MDL_M42_Main.m_clsSirsk.FncCheckOyaSiyo(Me.txtCd.Text, strChkMsg, strErrMsg)
                    If intRet < 0 Then
                        If intRet = -100 Then
                            strErrMsg = "この仕入先は" & vbCrLf _
                                        & strChkMsg & vbCrLf _
                                        & "で支払先に指定されています" & vbCrLf _
                                        & "他の仕入先から支払先に指定されている場合は支払先として「使用しない」にはできません"
                            Me.ActiveControl = chkOyaFl
                        End If
                        Return retValue
                    End If
                End If
                '振込手数料が変更されている場合の確認処理
                If txtFbTesuryo.Value <> MDL_M42_Main.m_clsSirsk.myData.FB_TESURYO _
                        OrElse CDec(cboFbTakoFl.SelectedItem.Tag) <> MDL_M42_Main.m_clsSirsk.myData.FB_TAKO_FL Then

                    If MessageBox.Show("既に作成済みの支払伝票の振込手数料は再計算されません。" & vbCrLf & _
                                       "必要に応じて支払伝票を修正してください。" & vbCrLf & _
                                       "このまま続行してもよろしいですか？", _
                                       "仕入先登録", _
                                       MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, _
                                       MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Me.ActiveControl = txtFbTesuryo
                        Return retValue
                    End If
                End If
            End If

            '仕入先名の設定がない場合
            If Trim(txtNm1.Text) = "" Then
                strErrMsg = "仕入先名を入力して下さい。"
                Me.ActiveControl = txtNm1
                Return retValue
            End If

            '仕入先略名の設定がない場合
            If Trim(txtRm.Text) = "" Then
                strErrMsg = "仕入先略名を入力して下さい。"
                Me.ActiveControl = txtRm
                Return retValue
            End If

            '営業担当者の設定がない場合
            If txtEigTntCd.Text = "" Then
                strErrMsg = "営業担当者を入力して下さい。"
                Me.ActiveControl = txtEigTntCd
                Return retValue
            End If

            '通貨の設定がない場合
            If Trim(txtTukaCd.Text) = "" Then
                strErrMsg = "通貨を入力して下さい。"
                Me.ActiveControl = txtTukaCd
                Return retValue
            End If


            ' A parent payee pays itself. The payee code is therefore overwritten with the
            ' supplier's own code as a side effect of validation, even if a later check fails.
            If chkOyaFl.Checked Then
                '支払先親の場合
                txtSihskCd.Text = txtCd.Text
            Else
                '支払先の設定がない場合
                If txtSihskCd.Text = "" Then
                    strErrMsg = "支払先を指定してください。"
                    Me.ActiveControl = Me.txtSihskCd
                    Return retValue
                Else
                    '支払先として自分自身が指定されているがOYA_FLが立っていない場合
                    If txtCd.Text = txtSihskCd.Text Then
                        strErrMsg = "この仕入先を支払先として使用する場合は" _
                                    & "「" & chkOyaFl.Text & "」をチェックONしてください" & vbCrLf _
                                    & "別の仕入先を支払先にする場合は別コードの仕入先を支払先に指定してください"
                        Me.ActiveControl = chkOyaFl
                        Return retValue
                    End If
                End If
            End If

            ' Overseas suppliers prompt unless closing is per-transaction and the tax combo's Tag
            ' is 9. On No, focus goes to whichever of the two settings caused the prompt.
            If radGaikoku_Yes.Checked Then
                '海外コードの仕入先で月締の場合や外税指定の場合
                If radSimeTudo.Checked = False _
                      OrElse CInt(cboTaxProcFl.SelectedItem.Tag) <> 9 Then
                    If MessageBox.Show("この仕入先は海外の設定ですが「税処理区分＝税計算なし」「締切形式＝都度」になっていません。よろしいですか？", _
                                       "仕入先登録", _
                                       MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, _
                                       MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        If radSimeTudo.Checked = False Then
                            If radSimeTuki.Checked Then
                                Me.ActiveControl = radSimeTuki
                            Else
                                Me.ActiveControl = radSimeSyu
                            End If
                        Else
                            Me.ActiveControl = cboTaxProcFl
                        End If

                        Return retValue

                    End If
                End If
            End If

            '都度支払の場合、税処理区分は内税/外税をスルーできない実装のため変更する
            If radSimeTudo.Checked And CInt(cboTaxProcFl.SelectedItem.Tag) = 0 Then
                strErrMsg = "都度支払の場合、税処理区分で支払時外税は選択できません"
                Me.ActiveControl = cboTaxProcFl
                Return retValue
            End If
            ' Everything from here down to the FB checks applies only to parent payees. Non-parent
            ' suppliers skip the closing-day, settlement, sub-code and bank checks.
            If chkOyaFl.Checked Then

                '月指定の支払先親の場合
                If radSimeTuki.Checked Then
                    ' A "0" in day 2 or day 3 means that slot is unused. Example: 20,10,0 fails
                    ' because 20>=10. Example: 10,25,20 fails because Max(10,25)=25>=20. Example:
                    ' 10,0,20 passes because day 2 is skipped and Max(10,0)=10<20.
                    If (cboSimeYmd2.Text <> "0" And CInt(cboSimeYmd1.Text) >= CInt(cboSimeYmd2.Text)) _
                        Or (cboSimeYmd3.Text <> "0" And Math.Max(CInt(cboSimeYmd1.Text), CInt(cboSimeYmd2.Text)) >= CInt(cboSimeYmd3.Text)) Then
                        strErrMsg = "締日は　締日1＜締日2＜締日3　でなければいけません"
                        Me.ActiveControl = cboSimeYmd1
                        Return retValue
                    End If
                    '週指定の支払先親の場合
                ElseIf radSimeSyu.Checked Then

                End If


                '支払先親で週指定または月指定の場合
                If radSimeTuki.Checked Or radSimeSyu.Checked Then
                    If (radSimeTuki.Checked Or radSimeSyu.Checked) _
                       And txtKaisyuCd1.Text = "" Then
                        strErrMsg = "締日１の決済方法を指定してください"
                        Me.ActiveControl = txtKaisyuCd1
                        Return retValue
                    End If
                    '2つめの締日が設定されている場合、2つめの決済条件を指定する
                    If cboSimeYmd2.SelectedIndex <> 0 _
                       And txtKaisyuCd2.Text = "" Then
                        strErrMsg = "締日２の決済方法を指定してください"
                        Me.ActiveControl = txtKaisyuCd2
                        Return retValue
                    End If
                    '3つめの締日が設定されている場合、3つめの決済条件を指定する
                    If cboSimeYmd3.SelectedIndex <> 0 _
                       And txtKaisyuCd3.Text = "" Then
                        strErrMsg = "締日３の決済方法を指定してください"
                        Me.ActiveControl = txtKaisyuCd3
                        Return retValue
                    End If
                    '支払先親で都度指定の場合
                Else
                    ' Per-transaction parents need only the single settlement method field.
                    If txtKaisyuCdTudo.Text = "" Then
                        strErrMsg = "決済方法を指定してください"
                        Me.ActiveControl = txtKaisyuCdTudo
                        Return retValue
                    End If
                End If
                Dim strMatchCd As String = ""
                '***************************************************************
                '補助科目コードのチェック
                If m_canUseYayoi = True Then
                    If Trim(txtYayoiHjo.Text) <> "" Then
                        intRet = MDL_M42_Main.m_clsSirsk.FncCheckYayoiHjo(txtCd.Text, txtYayoiHjo.Text, strMatchCd, strErrMsg)
                        If intRet = -100 Then
                            '一覧上で一致した場合
                            '一致した場合
                            If MessageBox.Show("弥生補助「" & txtYayoiHjo.Text & "」は他の仕入先「" & strMatchCd & "」で既に使用されていますがよろしいですか？", _
                                               "仕入先登録", _
                                               MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question) = DialogResult.No Then
                                Me.ActiveControl = txtYayoiHjo
                                Return retValue
                            End If
                        ElseIf intRet < 0 Then
                            Return retValue
                        End If
                    End If
                End If
                If m_canUseBugyo_i = True Then
                    If Trim(txtBugyoTorisk.Text) <> "" Then
                        intRet = MDL_M42_Main.m_clsSirsk.FncCheckBugyoTorisk(txtCd.Text, txtBugyoTorisk.Text, strMatchCd, strErrMsg)
                        If intRet = -100 Then
                            '一覧上で一致した場合
                            '一致した場合
                            If MessageBox.Show("奉行取引先「" & txtBugyoTorisk.Text & "」は他の仕入先「" & strMatchCd & "」で既に使用されていますがよろしいですか？", _
                                               "仕入先登録", _
                                               MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question) = DialogResult.No Then
                                Me.ActiveControl = txtBugyoTorisk
                                Return retValue
                            End If
                        ElseIf intRet < 0 Then
                            Return retValue
                        End If
                    End If
                End If

                '************************************************************************
                '大蔵大臣補助のチェック
                If m_canUseDaijin = True Then
                    If Trim(txtDaijinHjo.Text) <> "" Then
                        intRet = MDL_M42_Main.m_clsSirsk.FncCheckDaijinHjo(txtCd.Text, txtDaijinHjo.Text, strMatchCd, strErrMsg)
                        If intRet = -100 Then
                            '一覧上で一致した場合
                            '一致した場合
                            If MessageBox.Show("大蔵大臣補助「" & txtDaijinHjo.Text & "」は他の仕入先「" & strMatchCd & "」で既に使用されていますがよろしいですか？", _
                                               "仕入先登録", _
                                               MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question) = DialogResult.No Then
                                Me.ActiveControl = txtDaijinHjo
                                Return retValue
                            End If
                        ElseIf intRet < 0 Then
                            Return retValue
                        End If
                    End If
                End If

                'FBデータ作成チェック

                'FBデータ作成FL＝Trueの場合
                If chkFbFl.Checked Then
                    'FBデータ作成にて必要な項目チェック
                    '取引銀行番号、ＦＢ銀行金融機関名をチェック
                    If txtFbBankCd.Text = "" Then
                        strErrMsg = "FBデータを作成する場合は" & vbCrLf & _
                            "FB取引銀行番号を指定してください"
                        Me.ActiveControl = txtFbBankCd
                        Return retValue
                    End If

                    If txtFbBankkn.Text = "" Then
                        strErrMsg = "FBデータを作成する場合は" & vbCrLf & _
                            "FB銀行カナを指定してください"
                        Me.ActiveControl = txtFbBankkn
                        Return retValue
                    End If

                    '全銀ォーマットチェック　2012.06.01
                    '全銀フォーマットでの使用可能判定(半角カナ)
                    If Com06.Com06_IsZenginString(txtFbBankkn.Text.Trim) = False Then
                        strErrMsg = "FB銀行カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                        Me.ActiveControl = txtFbBankkn
                        Return retValue
                    End If

                    If txtFbSitenCd.Text = "" Then
                        strErrMsg = "FBデータを作成する場合は" & vbCrLf & _
                            "FB銀行支店番号を指定してください"
                        Me.ActiveControl = txtFbSitenCd
                        Return retValue
                    End If

                    If txtFbSitenKn.Text = "" Then
                        strErrMsg = "FBデータを作成する場合は" & vbCrLf & _
                            "FB銀行支店カナを指定してください"
                        Me.ActiveControl = txtFbSitenKn
                        Return retValue
                    End If

                    '全銀ォーマットチェック　2012.06.01
                    '全銀フォーマットでの使用可能判定(半角カナ)
                    If Com06.Com06_IsZenginString(txtFbSitenKn.Text.Trim) = False Then
                        strErrMsg = "FB銀行支店カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                        Me.ActiveControl = txtFbSitenKn
                        Return retValue
                    End If

                    If txtFbKozaNo.Text = "" Then
                        strErrMsg = "FBデータを作成する場合は" & vbCrLf & _
                            "FB口座番号を指定してください"
                        Me.ActiveControl = txtFbKozaNo
                        Return retValue
                    End If


                    If txtFbKozaKn.Text = "" Then
                        strErrMsg = "FBデータを作成する場合は" & vbCrLf & _
                            "FB口座名義カナを指定してください"
                        Me.ActiveControl = txtFbKozaKn
                        Return retValue
                    End If

                    '全銀ォーマットチェック　2012.06.01
                    '全銀フォーマットでの使用可能判定(半角カナ)
                    If Com06.Com06_IsZenginString(txtFbKozaKn.Text.Trim) = False Then
                        strErrMsg = "FB口座名義カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                        Me.ActiveControl = txtFbKozaKn
                        Return retValue
                    End If


                End If
            End If

            'チェックＯＫ
            retValue = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            'エラーログ
            If strErrMsg <> "" Then
                ' The form is re-enabled before the warning, so a failed check always leaves it
                ' usable, unlike a No answer, which leaves the Enabled state as the prompt set it.
                Me.Enabled = True
                MessageBox.Show(strErrMsg, _
                                "仕入先登録", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)
            End If
        End Try
        Return retValue
    End Function

End Class
