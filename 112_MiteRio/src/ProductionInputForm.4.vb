' Handles key presses and validation for the header fields of the production input screen: slip
' number, order number in its detail and header boxes, finished product code, person in charge,
' and the start, end and production dates. Pickers and lookups in the FK modules fill the text
' boxes, and the record keys they return are copied into m_Target, which later steps use as the
' current selection. m_Mode decides which path a key takes, and in the key-input modes a
' successful slip, order or product choice moves the screen to a detail mode through
' SetEditDetailMode or SetAddDetailMode. The Enter handlers call the Validating handlers directly
' so that typed text is resolved before that decision. Each value the program sets is followed by
' Modified = False, and every Validating or Validated handler here exits when Modified is False,
' so only user edits trigger a new lookup.
Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

#Region "定数宣言"

#End Region

#Region "変数宣言"

#End Region


#Region "入力フォーカスが当たっていること"

    ''' <summary>
    ''' 伝票番号入力欄でのF4/Space/Enterキー押下時処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenNo.KeyDown

        '伝票番号照会用
        Dim typFK03PrdSansyoRec As New List(Of FK03Prd.ProductionRecord)
        Dim intRtn As Integer           '関数戻り値

        ' F4 and Space open the slip picker. Enter either confirms the slip in the edit or delete
        ' key modes or just moves focus. Any other key falls through untouched.
        Select Case e.KeyCode
            Case Keys.F4, Keys.Space    '照会
                '読取専用なら処理中断
                If txtDenNo.ReadOnly Then
                    ' When the box is read-only the picker is not opened and the key is not marked
                    ' handled, so it reaches the box as usual.
                    Exit Sub
                End If

                e.Handled = True

                ' A return of 0 is treated as a selection, and element 0 of the list is read right
                ' after, so on 0 the list is expected to hold at least one record.
                intRtn = FK03Prd.ShowSansyo(Me, typFK03PrdSansyoRec, False, False, _
                                        FK03Prd.genmFK03PrdInitialCond_LogData.OutOfUse, "", False)

                'トップ画面に戻す関数
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                If intRtn = 0 Then
                    txtDenNo.Text = typFK03PrdSansyoRec(0).DEN_NO
                    ' Clearing Modified after each program-set value stops the matching Validating
                    ' handler, which exits on an unmodified box, from looking the value up again.
                    txtDenNo.Modified = False

                    ' In add-detail mode only the slip number is replaced; the order, product and
                    ' key fields already chosen stay as they are.
                    If m_Mode <> MyMode.AddDetailInput Then
                        With typFK03PrdSansyoRec(0)
                            OrderNoBox.Text = .JYU_NO
                            OrderNoBox.Modified = False

                            txtKanseihinCd.Text = .KANSEIHIN_CD
                            txtKanseihinCd.Modified = False
                            lblKanseihinNm.Text = .KANSEIHIN_NM1 & " " & .KANSEIHIN_KIKAKU
                        End With    'With typFK03PrdSansyoRec(0)

                        'キー情報のセット
                        With m_Target
                            ' The keys are copied from the same record as the texts shown above,
                            ' so m_Target always identifies the slip the user sees.
                            .JDATA_NO = typFK03PrdSansyoRec(0).JDATA_NO
                            .JMEI_SEQ = typFK03PrdSansyoRec(0).JMEI_SEQ
                            .DATA_NO = typFK03PrdSansyoRec(0).DATA_NO
                            .KNG_HSU_FL = typFK03PrdSansyoRec(0).KANSEIHIN_KNG_HSU_FL
                        End With    'With m_Target
                    End If

                    ' m_bAutoDenpyoBox records the outcome of the last picker call: True after a
                    ' selection, False when it returned anything other than 0.
                    m_bAutoDenpyoBox = True

                    ' Only the two key-input modes advance to their detail modes; any other mode
                    ' keeps its current mode after a pick.
                    If m_Mode = MyMode.EditKeyInput Then
                        SetEditDetailMode(MyMode.EditDetailInput)
                    ElseIf m_Mode = MyMode.DeleteKeyInput Then
                        SetEditDetailMode(MyMode.DeleteDetailInput)
                    End If

                Else
                    m_bAutoDenpyoBox = False
                End If

            Case Keys.Return    'Enter
                Select Case m_Mode
                    Case MyMode.EditKeyInput, MyMode.DeleteKeyInput    '訂正・削除入力確認初期時
                        e.Handled = True
                        ' Runs the slip validation first, so a typed number is looked up before
                        ' deciding. Passing Nothing works because that handler never reads its
                        ' event argument.
                        Call txtDenNo_Validating(sender, Nothing)
                        ' The box is blank here if nothing was typed or the lookup failed and
                        ' cleared it. In that case the picker opens instead.
                        If Trim(txtDenNo.Text) = "" Then
                            intRtn = FK03Prd.ShowSansyo(Me, typFK03PrdSansyoRec, False, False, _
                                                    FK03Prd.genmFK03PrdInitialCond_LogData.OutOfUse, "", False)

                            'トップ画面に戻す関数
                            FK01.FK01_FncToTopGamen(Me.Handle, "")

                            If intRtn = 0 Then
                                txtDenNo.Text = typFK03PrdSansyoRec(0).DEN_NO
                                txtDenNo.Modified = False

                                OrderNoBox.Text = typFK03PrdSansyoRec(0).JYU_NO
                                OrderNoBox.Modified = False

                                txtKanseihinCd.Text = typFK03PrdSansyoRec(0).KANSEIHIN_CD
                                txtKanseihinCd.Modified = False
                                lblKanseihinNm.Text = typFK03PrdSansyoRec(0).KANSEIHIN_NM1 & " " & _
                                                      typFK03PrdSansyoRec(0).KANSEIHIN_KIKAKU

                                'キー情報のセット
                                With m_Target
                                    .JDATA_NO = typFK03PrdSansyoRec(0).JDATA_NO
                                    .JMEI_SEQ = typFK03PrdSansyoRec(0).JMEI_SEQ
                                    .DATA_NO = typFK03PrdSansyoRec(0).DATA_NO
                                    .KNG_HSU_FL = typFK03PrdSansyoRec(0).KANSEIHIN_KNG_HSU_FL
                                End With    'With m_Target

                                m_bAutoDenpyoBox = True
                            Else
                                m_bAutoDenpyoBox = False
                            End If
                        End If

                        ' The mode advances only once a slip number is present, whether it was
                        ' typed and found or picked. The Else branch stands for DeleteKeyInput,
                        ' since only the two key modes reach this point.
                        If Trim(txtDenNo.Text) <> "" Then
                            If m_Mode = MyMode.EditKeyInput Then
                                SetEditDetailMode(MyMode.EditDetailInput)
                            Else
                                SetEditDetailMode(MyMode.DeleteDetailInput)
                            End If
                        End If

                    Case Else
                        e.Handled = True
                        ' In all other modes Enter acts like Tab, and Shift+Enter moves backwards.
                        SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                End Select

        End Select

    End Sub

#End Region


#Region "入力フォーカスが外れること"

    ''' <summary>
    ''' 伝票番号入力欄入力時処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDenNo.Validating

        Dim strMessage As String = ""   'ガイドメッセージ
        Dim intRtn As Integer           '関数戻り値
        Dim clsRecs As New List(Of ProductionSlipStore.ProductionHeader)
        Dim idx As Integer = 0

        ' The handler does nothing unless the user edited the box since the last clear, which also
        ' keeps the direct call from the Enter handler from repeating a lookup.
        If Not txtDenNo.Modified Then
            Exit Sub
        End If

        Select Case m_Mode
            Case MyMode.EditKeyInput, _
                 MyMode.DeleteKeyInput

                ' Only an exactly empty text resets the key area. Text made only of spaces goes on
                ' to the lookup.
                If txtDenNo.Text = "" Then
                    txtDenNo.Text = ""
                    OrderNoBox.Text = ""
                    OrderNoBox.Modified = False
                    SetNumericLabelText(Me.lblJLineNo, "")
                    txtKanseihinCd.Text = ""
                    txtKanseihinCd.Modified = False
                    lblKanseihinNm.Text = ""
                    _orderName.Initialize()
                    m_Target.Initialize()
                ElseIf txtDenNo.Text <> "" Then
                    With _productionRecord.m_Joken
                        '検索条件の初期化
                        .Initialize()

                        ' Setting the from and to values to the same number limits the search to a
                        ' single slip number.
                        .DenNo_Fr = txtDenNo.Text
                        .DenNo_To = txtDenNo.Text   '単一伝票検索
                        ' Newest slip date first, then highest DATA_NO, so when several records
                        ' match, the first entry is the latest one.
                        .OrderBy = "D61.DEN_YMD DESC, D61.DATA_NO DESC"
                    End With    'With _productionRecord.m_Joken

                    ' A return of 0 means matches were found and placed in clsRecs.
                    intRtn = _productionRecord.GetDenpyoLst(clsRecs, strMessage, True)

                    If intRtn = 0 Then
                        ' With several matches the user chooses through ShowSansyoForDenNo, which
                        ' is given idx. With exactly one match idx stays 0.
                        If clsRecs.Count > 1 Then
                            ShowSansyoForDenNo(clsRecs, idx)
                        End If

                        With clsRecs(idx)
                            '情報をセット
                            OrderNoBox.Text = .JYU_NO
                            OrderNoBox.Modified = False
                            SetNumericLabelText(Me.lblJLineNo, .JLINE_NO)
                            ' The box is overwritten with the stored slip number, so the display
                            ' matches the record even if the typed text differed in form.
                            txtDenNo.Text = .DEN_NO
                            txtKanseihinCd.Text = .KANSEIHIN_CD
                            txtKanseihinCd.Modified = False
                            lblKanseihinNm.Text = .KANSEIHIN_NM1 & " " & .KANSEIHIN_KIKAKU
                        End With    'With clsRecs(idx)

                        'キー情報のセット
                        With m_Target
                            .JDATA_NO = clsRecs(idx).JDATA_NO
                            .JMEI_SEQ = clsRecs(idx).JMEI_SEQ
                            .DATA_NO = clsRecs(idx).DATA_NO
                            .KNG_HSU_FL = clsRecs(idx).KANSEIHIN_KNG_HSU_FL
                        End With    'With m_Target
                    Else
                        ' On any failure the whole key area and m_Target are blanked. An Enter
                        ' handler that called this method then sees an empty slip box and opens
                        ' the picker.
                        txtDenNo.Text = ""
                        OrderNoBox.Text = ""
                        OrderNoBox.Modified = False
                        SetNumericLabelText(Me.lblJLineNo, "")
                        txtKanseihinCd.Text = ""
                        txtKanseihinCd.Modified = False
                        lblKanseihinNm.Text = ""
                        _orderName.Initialize()
                        m_Target.Initialize()
                        ' A return code of 15 clears the fields without a message. Any other
                        ' nonzero code also shows the message filled in by the lookup.
                        If intRtn <> 15 Then
                            MessageBox.Show(strMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If

            ' Outside the edit and delete key modes no lookup is made; surrounding spaces are only
            ' trimmed.
            Case Else
                '値の前後に空白があればトリムする
                txtDenNo.Text = txtDenNo.Text.Trim()

        End Select

        ' Clearing Modified here means the next focus change skips this handler until the user
        ' types again.
        txtDenNo.Modified = False

    End Sub

#End Region

#Region "入力フォーカスが当たっていること"

    ''' <summary>
    ''' 受注番号入力欄でのEnter/F4/Space/Delete/BackSpaceキー押下時処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub txtJyuNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OrderNoBox.KeyDown

        Dim strMessage As String = ""   'ガイドメッセージ
        Dim intRtn As Integer           '関数戻り値
        Dim typFK03JyuMeiSansyoRec As FK03JyuMei.gtypFK03JyuMei = Nothing
            '明細照会結果受け取り用(必ずクリアした上で使うこと)

        '明細参照終了処理
        FK03JyuMei.EndSansyo()

        Select Case e.KeyCode
            ' Delete and Backspace clear the whole order selection only in add key-input mode. In
            ' other modes the key acts on the text as usual.
            Case Keys.Delete, Keys.Back
                If m_Mode = MyMode.AddKeyInput Then
                    e.Handled = True
                    OrderNoBox.Text = ""
                    OrderNoBox.Modified = False
                    SetNumericLabelText(lblJLineNo, "")
                    _orderName.Initialize()
                    ' Zeroing the order keys matters for Enter, which moves to add-detail mode
                    ' only when JDATA_NO is nonzero.
                    m_Target.JDATA_NO = 0
                    m_Target.JMEI_SEQ = 0
                    ' The product code becomes editable again because no order line supplies it
                    ' any more.
                    txtKanseihinCd.ReadOnly = False
                End If

            Case Keys.Space, Keys.F4            '照会
                If m_Mode = MyMode.AddKeyInput Then
                    e.Handled = True
                    ' The picker is given a flag that is True only when both permission checks on
                    ' m_nKyokaKbn_JyuDsp pass.
                    intRtn = FK03JyuMei.ShowSansyo(Me, _
                                                   "", False, FK03JyuMei.genmFK03JyuMei_SyukkaFlBit.Any, _
                                                   FK03JyuMei.genmFK03JyuMei_KanseiOnlyBit.CheckOff, _
                                                   "", typFK03JyuMeiSansyoRec, _
                                                   FK01.FK01_Kengen_CanUse(m_nKyokaKbn_JyuDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuDsp), _
                                                   "", False, False, "", 0)

                    'トップ画面に戻す関数
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    ' On a selection, Read_D07_JYU_BD loads the full order line into _orderName
                    ' using the JDATA_NO and JMEI_SEQ the picker returned.
                    If intRtn = 0 Then
                        '１受注行分の必要情報を読み込む
                        intRtn = Read_D07_JYU_BD(typFK03JyuMeiSansyoRec.JDATA_NO, typFK03JyuMeiSansyoRec.JMEI_SEQ, _orderName, strMessage)
                        If intRtn = 0 Then
                            With _orderName
                                '値を代入
                                OrderNoBox.Text = .Hd_JYU_NO
                                OrderNoBox.Modified = False
                                SetNumericLabelText(lblJLineNo, .LINE_NO)
                                txtKanseihinCd.Text = .HIN_CD
                                txtKanseihinCd.Modified = False
                                lblKanseihinNm.Text = .Hin_HIN_NM & " " & .Hin_HIN_NM2
                                m_Target.JDATA_NO = .Hd_JDATA_NO
                                m_Target.JMEI_SEQ = .JMEI_SEQ
                            End With    'With _orderName

                            ' The product code comes from the order line, so it is locked. The
                            ' TextChanged handler also keeps it locked while the order box is
                            ' non-blank in this mode.
                            txtKanseihinCd.ReadOnly = True
                            SetAddDetailMode()  '追加入力受付入力確認入力モードへ
                        ElseIf intRtn < 0 Then
                            MessageBox.Show(strMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            strMessage = ""
                        End If
                    End If
                End If

            Case Keys.Enter
                If m_Mode = MyMode.AddKeyInput Then
                    ' Enter advances to add-detail mode only when an order line has already been
                    ' chosen. Otherwise it falls through to the focus move below.
                    If m_Target.JDATA_NO <> 0 Then
                        e.Handled = True
                        SetAddDetailMode()
                    End If
                End If
                ' Any Enter not consumed above moves focus like Tab.
                If Not e.Handled Then
                    e.Handled = True
                    SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                End If

        End Select

    End Sub

#End Region

#Region "入力フォーカスが外れること"

    ''' <summary>
    ''' 受注番号入力欄入力時処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub txtJyuNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrderNoBox.TextChanged

        ' This applies only in add key-input mode. Trim makes a box of spaces count as blank, so
        ' the product code stays editable.
        If m_Mode = MyMode.AddKeyInput Then
            If Trim(OrderNoBox.Text) = "" Then
                txtKanseihinCd.ReadOnly = False
            Else
                txtKanseihinCd.ReadOnly = True
            End If
        End If

    End Sub

#End Region

#Region "入力フォーカスが当たっていること"

    ''' <summary>
    ''' 受注番号(見出し)入力欄でのEnter/F4/Space/Delete/BackSpaceキー押下時処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub txtJyuNo_Hd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OrderNoHeaderText.KeyDown

        Dim strMessage As String = ""   'ガイドメッセージ
        Dim intRtn As Integer           '関数戻り値
        Dim typFK03JyuMeiSansyoRec As FK03JyuMei.gtypFK03JyuMei = Nothing
        '明細照会結果受け取り用(必ずクリアした上で使うこと)

        '明細参照終了処理
        FK03JyuMei.EndSansyo()

        ' Unlike the detail order box, this handler has no mode checks, so every branch runs in
        ' any mode.
        Select Case e.KeyCode

            Case Keys.Delete, Keys.Back '削除(クリア)
                ' Clears both order boxes, the header line number and every order figure, and
                ' zeros the order keys. The update button is then enabled because clearing counts
                ' as a change.
                e.Handled = True
                OrderNoBox.Text = ""
                OrderNoBox.Modified = False
                SetNumericLabelText(lblJLineNo, "")
                OrderNoHeaderText.Text = ""
                SetNumericLabelText(lblJLineNo_Hd, "")
                _orderName.Initialize()
                m_Target.JDATA_NO = 0
                m_Target.JMEI_SEQ = 0
                lblNoukiYmd.Text = ""
                SetNumericLabelText(lblJyuSur, "")
                SetNumericLabelText(lblJyuJur, "")
                lblJyuTankaFl.Text = ""
                SetNumericLabelText(lblJyuTanka, "")
                SetNumericLabelText(lblJyuKin, "")
                ChangeKosinBtnStateToCanUse()

            Case Keys.Space, Keys.F4            '照会
                e.Handled = True
                ' The trimmed product code text is passed to the picker here, where the detail-box
                ' picker passes an empty string.
                intRtn = FK03JyuMei.ShowSansyo(Me, _
                                               "", False, FK03JyuMei.genmFK03JyuMei_SyukkaFlBit.Any, _
                                               FK03JyuMei.genmFK03JyuMei_KanseiOnlyBit.CheckOff, _
                                               "", typFK03JyuMeiSansyoRec, _
                                               FK01.FK01_Kengen_CanUse(m_nKyokaKbn_JyuDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuDsp), _
                                               txtKanseihinCd.Text.Trim(), True, True, "", 0)

                'トップ画面に戻す関数
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                If intRtn = 0 Then
                    '１受注行分の必要情報を読み込む
                    intRtn = Read_D07_JYU_BD(typFK03JyuMeiSansyoRec.JDATA_NO, typFK03JyuMeiSansyoRec.JMEI_SEQ, _orderName, strMessage)
                    If intRtn = 0 Then
                        ' Fields and the update button are refreshed only when the picked line
                        ' differs from m_Target. Picking the same line again changes nothing. A
                        ' difference in either key is enough.
                        If m_Target.JDATA_NO <> typFK03JyuMeiSansyoRec.JDATA_NO Or _
                           m_Target.JMEI_SEQ <> typFK03JyuMeiSansyoRec.JMEI_SEQ Then
                            With _orderName
                                '値を代入
                                OrderNoBox.Text = .Hd_JYU_NO
                                OrderNoBox.Modified = False
                                SetNumericLabelText(lblJLineNo, .LINE_NO)
                                ' The detail and header order boxes both show the same order
                                ' number and line.
                                OrderNoHeaderText.Text = .Hd_JYU_NO
                                SetNumericLabelText(lblJLineNo_Hd, .LINE_NO)
                                ' The delivery date is shown in slash format; the quantity and
                                ' amount figures go through SetNumericLabelText.
                                lblNoukiYmd.Text = ToYMDFormat(_orderName.NOUKI_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
                                SetNumericLabelText(lblJyuSur, _orderName.SUR)
                                SetNumericLabelText(lblJyuJur, _orderName.JUR)
                                lblJyuTankaFl.Text = _orderName.TANKA_FL
                                SetNumericLabelText(lblJyuTanka, _orderName.TANKA)
                                SetNumericLabelText(lblJyuKin, _orderName.KIN)
                                m_Target.JDATA_NO = .Hd_JDATA_NO
                                m_Target.JMEI_SEQ = .JMEI_SEQ
                            End With    'With _orderName

                            '更新ボタンを使用可にする
                            ChangeKosinBtnStateToCanUse()
                        End If
                    ElseIf intRtn < 0 Then
                        ' A negative read result shows the message. A positive nonzero one ends
                        ' silently.
                        MessageBox.Show(strMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        strMessage = ""
                    End If
                End If

            Case Keys.Enter
                ' Enter here only moves focus, as Tab does.
                If Not e.Handled Then
                    e.Handled = True
                    SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                End If

        End Select

    End Sub

#End Region


#Region "入力フォーカスが当たっていること"

    ''' <summary>
    ''' 完成品コード参照機能の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtKanseihinCd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKanseihinCd.DoubleClick

        ' The item master program is started without waiting and receives the current trimmed
        ' code, but only when the user has permission for _itemMasterPermissionKind.
        If FK01.FK01_Kengen_CanUse(_itemMasterPermissionKind) Then
            KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtKanseihinCd.Text.Trim())
        End If

    End Sub

    ''' <summary>
    ''' 完成品コード入力欄でのEnter/F3/F4/Spaceキー押下時処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub txtKanseihinCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKanseihinCd.KeyDown

        '商品マスタ照会時に元々の商品コードをテキストボックスに残さない為の一時記憶
        Dim strOldShncd As String = ""

        ' The text is captured before any branch can change it, so the search below receives the
        ' code present when the key was pressed.
        strOldShncd = txtKanseihinCd.Text

        Select Case e.KeyCode
            Case Keys.F3        '商品画面呼出
                ' Without permission F3 is not marked handled and passes on to the box.
                If FK01.FK01_Kengen_CanUse(_itemMasterPermissionKind) Then
                    e.Handled = True
                    KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtKanseihinCd.Text.Trim())
                End If

            Case Keys.F4, Keys.Space    '照会
                If txtKanseihinCd.ReadOnly = False Then
                    e.Handled = True
                    '保持しておいた元々の商品コードをセット
                    FK02.gusrFK02_HinCdTop = strOldShncd
                    ' A return of 0 means a product was chosen, and its details are read from the
                    ' shared FK02.gusrFK02_Hin right after the call.
                    If FK02.FK02_Search_Hin(txtKanseihinCd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", "", m_sKnskInitJigyouCd, 0, FK02.FK02Hin_TaisyoParam.KanseiHin, FK02.FK02Hin_TaisyoParam.KanseiHin, "", 0, 0, 0, 0) = 0 Then
                        With FK02.gusrFK02_Hin
                            txtKanseihinCd.Text = .HIN_CD.Trim()
                            txtKanseihinCd.Modified = False
                            lblKanseihinNm.Text = .HIN_NM.Trim() & " " & .HIN_NM2.Trim()
                        End With    'With ItemMaster.gusrFK02_Hin
                        ' Unlike the Enter branch, this branch calls SetAddDetailMode after a pick
                        ' without checking m_Mode.
                        SetAddDetailMode()
                    End If
                End If

            Case Keys.Enter
                If m_Mode = MyMode.AddKeyInput Then
                    e.Handled = True
                    ' A typed code is resolved first; an unknown code is cleared by the
                    ' validation, and that blank box then opens the picker below.
                    Call txtKanseihinCd_Validating(sender, Nothing)
                    If Trim(txtKanseihinCd.Text) = "" Then
                        '保持しておいた元々の商品コードをセット
                        FK02.gusrFK02_HinCdTop = strOldShncd
                        If FK02.FK02_Search_Hin(txtKanseihinCd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", "", m_sKnskInitJigyouCd, 0, FK02.FK02Hin_TaisyoParam.KanseiHin, FK02.FK02Hin_TaisyoParam.KanseiHin, "", 0, 0, 0, 0) = 0 Then
                            With FK02.gusrFK02_Hin
                                txtKanseihinCd.Text = .HIN_CD.Trim()
                                txtKanseihinCd.Modified = False
                                lblKanseihinNm.Text = .HIN_NM.Trim() & " " & .HIN_NM2.Trim()
                            End With    'With ItemMaster.gusrFK02_Hin
                        End If
                    End If
                    ' If the box is still blank after validation and the picker, the screen stays
                    ' in key-input mode.
                    If Trim(txtKanseihinCd.Text) <> "" Then
                        SetAddDetailMode()
                    End If

                End If

                ' In other modes, or when not consumed above, Enter moves focus like Tab.
                If Not e.Handled Then
                    e.Handled = True
                    SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                End If
        End Select

    End Sub

#End Region

#Region "入力フォーカスが外れること"

    ''' <summary>
    ''' 完成品コード入力欄入力時処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub txtKanseihinCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtKanseihinCd.Validating

        ' The handler does nothing unless the user edited the code since the last clear.
        If Not txtKanseihinCd.Modified Then
            Exit Sub
        End If

        If txtKanseihinCd.Text <> "" Then
            ' This lookup is called with False as its second argument and fewer filters than the
            ' picker calls. On 0, the stored code and the two name parts are shown, trimmed.
            If FK02.FK02_Search_Hin(txtKanseihinCd.Text, _
                                    False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, FK02.FK02Hin_TaisyoParam.KanseiHin, 0, "", 0, 0, 0, 0) = 0 Then
                With FK02.gusrFK02_Hin
                    txtKanseihinCd.Text = .HIN_CD.Trim()
                    lblKanseihinNm.Text = .HIN_NM.Trim() & " " & .HIN_NM2.Trim()
                End With    'With ItemMaster.gusrFK02_Hin
            Else
                ' An unknown code clears both the box and the name label, so no stale name stays
                ' next to an empty code.
                txtKanseihinCd.Text = ""
                lblKanseihinNm.Text = ""
            End If
        Else
            txtKanseihinCd.Text = ""
            lblKanseihinNm.Text = ""
        End If

        ' Cleared on every path, so a later focus change does not repeat the lookup.
        txtKanseihinCd.Modified = False

    End Sub

#End Region

#Region "入力フォーカスが当たっていること"

    ''' <summary>
    ''' 担当者コード入力欄でのEnter/F4/Spaceキー押下時処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub txtTanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTanCd.KeyDown

        ' F4 and Space open the person picker only when the box is writable. Enter always moves
        ' focus, whatever the mode.
        Select Case e.KeyCode
            Case Keys.F4, Keys.Space        '照会
                If txtTanCd.ReadOnly = False Then
                    e.Handled = True
                    If FK02.FK02_Search_Tanto(txtTanCd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) = 0 Then
                        ' The update button is enabled only when the picked code differs from the
                        ' box text, so picking the same person again leaves it as it was.
                        If txtTanCd.Text <> FK02.gusrFK02_Tanto.TAN_CD Then
                            ChangeKosinBtnStateToCanUse()
                        End If

                        '保持領域にコピー
                        m_Tanto = FK02.gusrFK02_Tanto
                        With m_Tanto
                            txtTanCd.Text = .TAN_CD
                            txtTanCd.Modified = False
                            lblTanRm.Text = .TAN_RM
                            lblJigyouRm.Text = .JIGYOU_RM
                        End With    'With m_Tanto
                        txtTanCd_Validating(txtTanCd, Nothing)
                    End If
                End If

            Case Keys.Enter
                e.Handled = True
                ' Enter is always consumed here and moves focus like Tab.
                SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)

        End Select

    End Sub

#End Region

#Region "入力フォーカスが当たっていること"

    ''' <summary>
    ''' 担当者コード入力欄入力時処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub txtTanCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating

        If Not txtTanCd.Modified Then
            Exit Sub
        End If

        If txtTanCd.Text <> "" Then
            ' The typed code is looked up with False as the second argument and no unit filter. On
            ' 0, m_Tanto and the labels are filled from the shared result.
            If FK02.FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then
                '保持領域にコピー
                m_Tanto = FK02.gusrFK02_Tanto
                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    lblTanRm.Text = .TAN_RM
                    lblJigyouRm.Text = .JIGYOU_RM
                End With    'With m_Tanto
            Else
                '担当者名をクリア
                m_Tanto.Initialize()
                txtTanCd.Text = ""
                lblTanRm.Text = ""
                lblJigyouRm.Text = ""
            End If
        Else
            '担当者名をクリア
            m_Tanto.Initialize()
            txtTanCd.Text = ""
            lblTanRm.Text = ""
            lblJigyouRm.Text = ""
        End If

        ' Cleared on every path so the lookup is not repeated on the next focus change.
        txtTanCd.Modified = False

    End Sub

#End Region


#Region "入力フォーカスが外れること"

    ''' <summary>
    ''' 生産開始日入力処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks>有効開始日を兼ねる</remarks>
    Private Sub txtStartYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartYmd.Validated

        ' Validated fires only after validation succeeds, and Modified further limits this to user
        ' edits.
        If Not txtStartYmd.Modified Then
            Exit Sub
        End If

        '有効開始日
        ResetKjnDate(txtStartYmd.Text, txtEndYmd.Text, True)
        EditorUpdateFromCell()

        txtStartYmd.Modified = False

    End Sub

    ''' <summary>
    ''' 生産終了日入力処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks>有効終了日を兼ねる</remarks>
    Private Sub txtEndYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndYmd.Validated

        If Not txtEndYmd.Modified Then
            Exit Sub
        End If

        ' An empty end date (Value is Nothing) leaves the start date untouched.
        If txtEndYmd.Value IsNot Nothing Then
            '終了日のみに入力し、開始日を省略した場合は自動的に開始日に終了日が入る
            If txtStartYmd.Value Is Nothing OrElse txtStartYmd.Text > txtEndYmd.Text Then
                txtStartYmd.Text = txtEndYmd.Text
                ' Clearing Modified keeps the start box's own Validated handler from running
                ' ResetKjnDate a second time.
                txtStartYmd.Modified = False
            End If
        End If

        '有効終了日
        ResetKjnDate(txtStartYmd.Text, txtEndYmd.Text, True)
        EditorUpdateFromCell()

        txtEndYmd.Modified = False

    End Sub

    ''' <summary>
    ''' 生産日入力処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks>有効開始日、有効終了日を兼ねる</remarks>
    Private Sub txtDenYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmd.Validated

        If Not txtDenYmd.Modified Then
            Exit Sub
        End If

        '有効開始日
        txtStartYmd.Text = txtDenYmd.Text
        txtEndYmd.Text = txtDenYmd.Text
        ' Both are marked unmodified so their own Validated handlers skip the reset when focus
        ' passes through them.
        txtStartYmd.Modified = False
        txtEndYmd.Modified = False

        ' The reset runs once here with the one-day range.
        ResetKjnDate(txtStartYmd.Text, txtEndYmd.Text, True)
        EditorUpdateFromCell()

        txtDenYmd.Modified = False

    End Sub

#End Region

End Class
