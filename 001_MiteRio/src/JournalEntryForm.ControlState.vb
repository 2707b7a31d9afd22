' Manages the state of the journal entry form's controls. SetBunKmkVisible moves the split-account
' control group to the debit side, the credit side or neither, and stores per-side description
' strings in m_BunKmkSetumei. ShowSetumei later reads those strings when it puts help text for a
' focused control into lblSetumei, so SetBunKmkVisible must run first for the split-account
' descriptions to be filled. Two recursive helpers walk Panel and GroupBox containers: one enables
' or disables input controls, the other resets the Modified flag on editor controls. A last helper
' turns the OK button on only when m_CanEdit is True.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class JournalEntryForm
    Inherits System.Windows.Forms.Form

#Region "Private Sub"
    ''' <summary>
    ''' 「分割科目」コントロール群を操作します
    ''' </summary>
    ''' <param name="PI_Disp">[In]貸借区分（借:Ekind/貸:Ekind)</param>
    ''' <param name="PI_Type">[In]補助科目の分割方法
    ''' enmBunKmkType.Account=科目の分割 | enmBunKmkType.Uri=売上げ科目の分割 | enmBunKmkType.PurchaseConversion=仕入/加工賃科目の分割
    ''' </param>
    ''' <remarks></remarks>
    Private Sub SetBunKmkVisible(ByVal PI_Disp As enmBunKmkDisp,
                                 ByVal PI_Type As enmBunKmkType)

        ' Because the holder is cleared first, the side not chosen below, and any PI_Type that
        ' falls to Case Else, keep only what Initialize leaves there, and ShowSetumei shows its
        ' fixed prefix followed by that.
        Me.m_BunKmkSetumei.Initialize()         '科目設定説明保持を初期化(クリア)する

        ' Kari shows the group on the debit side and Kasi shows it on the credit side, while any
        ' other value hides both sides. Each hidden side has its check cleared and its texts
        ' emptied, so values entered there before a switch are discarded.
        Select Case PI_Disp
            Case enmBunKmkDisp.Kari             '「分割科目」コントロール群を左面へ呼び出す
                ' Only Visible and Enabled are set on the shown controls, and their Checked and
                ' Text values are left as they were, so an entry made earlier survives when the
                ' same side is shown again.
                With Me.lblKariBunKmk_Title
                    .Visible = True
                End With

                With Me.chkKariBunFl
                    .Enabled = True
                    .Visible = True
                End With

                With Me.txtKariBunKmkCd1
                    .Enabled = True
                    .Visible = True
                End With
                With Me.lblKariBunKmk_SubTitle1
                    .Visible = True
                End With

                With Me.txtKariBunKmkCd2
                    .Enabled = True
                    .Visible = True
                End With
                With Me.lblKariBunKmk_SubTitle2
                    .Visible = True
                End With

                ' The titles and the description strings come from the same PI_Type. For example,
                ' Kari with Uri sets the left labels to the URI titles and fills
                ' m_BunKmkSetumei.Kari with the URI description strings, while Kasi stays as
                ' initialized.
                Select Case PI_Type                                         '主画面入力文字列設定
                    Case enmBunKmkType.Account                              '科目の分割
                        Me.lblKariBunKmk_Title.Text = C_BUN_KMK_TITLE_KOZA
                        Me.lblKariBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_KOZA1
                        Me.lblKariBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_KOZA2
                        '◇設定説明文字列格納
                        With Me.m_BunKmkSetumei.Kari
                            .SplitFlag = C_BUN_KMK_SETUMEI_KOZA_FL
                            .SplitAccount1 = C_BUN_KMK_SETUMEI_KOZA_KMK1
                            .SplitAccount2 = C_BUN_KMK_SETUMEI_KOZA_KMK2
                        End With
                    Case enmBunKmkType.Uri                                  '売上げ科目の分割
                        Me.lblKariBunKmk_Title.Text = C_BUN_KMK_TITLE_URI
                        Me.lblKariBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_URI1
                        Me.lblKariBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_URI2
                        '◇設定説明文字列格納
                        With Me.m_BunKmkSetumei.Kari
                            .SplitFlag = C_BUN_KMK_SETUMEI_URI_FL
                            .SplitAccount1 = C_BUN_KMK_SETUMEI_URI_KMK1
                            .SplitAccount2 = C_BUN_KMK_SETUMEI_URI_KMK2
                        End With
                    Case enmBunKmkType.PurchaseConversion                   '仕入/加工賃科目の分割
                        Me.lblKariBunKmk_Title.Text = C_BUN_KMK_TITLE_SIR
                        Me.lblKariBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_SIR1
                        Me.lblKariBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_SIR2
                        '◇設定説明文字列格納
                        With Me.m_BunKmkSetumei.Kari
                            .SplitFlag = C_BUN_KMK_SETUMEI_SIR_FL
                            .SplitAccount1 = C_BUN_KMK_SETUMEI_SIR_KMK1
                            .SplitAccount2 = C_BUN_KMK_SETUMEI_SIR_KMK2
                        End With
                    ' An unknown type still leaves the group visible and enabled, but with blank
                    ' labels and no description strings stored.
                    Case Else
                        Me.lblKariBunKmk_Title.Text = ""
                        Me.lblKariBunKmk_SubTitle1.Text = ""
                        Me.lblKariBunKmk_SubTitle2.Text = ""
                End Select

                ' Hiding the credit-side group also unchecks its flag and empties its code boxes,
                ' so a credit split cannot stay set while only the debit side is usable.
                With Me.lblKasiBunKmk_Title              '「分割科目」コントロール群を右面から倉庫へ戻す
                    .Text = ""
                    .Visible = False
                End With

                With Me.chkKasiBunFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With

                With Me.CreditBreakdownCode1Text
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKasiBunKmk_SubTitle1
                    .Text = ""
                    .Visible = False
                End With

                With Me.CreditBreakdownCode2Text
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKasiBunKmk_SubTitle2
                    .Text = ""
                    .Visible = False
                End With

            ' This mirrors the Kari branch with the sides swapped: the debit-side group is hidden
            ' and reset first, then the credit-side group is shown and labelled.
            Case enmBunKmkDisp.Kasi             '「分割科目」コントロール群を右面へ呼び出す
                With Me.lblKariBunKmk_Title              '「分割科目」コントロール群を左面から倉庫へ戻す
                    .Text = ""
                    .Visible = False
                End With
                With Me.chkKariBunFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With

                With Me.txtKariBunKmkCd1
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKariBunKmk_SubTitle1
                    .Text = ""
                    .Visible = False
                End With

                With Me.txtKariBunKmkCd2
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKariBunKmk_SubTitle2
                    .Text = ""
                    .Visible = False
                End With

                With Me.lblKasiBunKmk_Title
                    .Visible = True
                End With

                With Me.chkKasiBunFl
                    .Enabled = True
                    .Visible = True
                End With
                With Me.CreditBreakdownCode1Text
                    .Enabled = True
                    .Visible = True
                End With
                With Me.lblKasiBunKmk_SubTitle1
                    .Visible = True
                End With
                With Me.CreditBreakdownCode2Text
                    .Enabled = True
                    .Visible = True
                End With
                With Me.lblKasiBunKmk_SubTitle2
                    .Visible = True
                End With

                ' The mapping is the same as on the debit side, but the strings go to
                ' m_BunKmkSetumei.Kasi, which ShowSetumei reads for the credit-side check and code
                ' boxes.
                Select Case PI_Type                                         '主画面入力文字列設定
                    Case enmBunKmkType.Account                              '科目の分割
                        Me.lblKasiBunKmk_Title.Text = C_BUN_KMK_TITLE_KOZA
                        Me.lblKasiBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_KOZA1
                        Me.lblKasiBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_KOZA2
                        '◇設定説明文字列格納
                        With Me.m_BunKmkSetumei.Kasi
                            .SplitFlag = C_BUN_KMK_SETUMEI_KOZA_FL
                            .SplitAccount1 = C_BUN_KMK_SETUMEI_KOZA_KMK1
                            .SplitAccount2 = C_BUN_KMK_SETUMEI_KOZA_KMK2
                        End With
                    Case enmBunKmkType.Uri                                  '売上げ科目の分割
                        Me.lblKasiBunKmk_Title.Text = C_BUN_KMK_TITLE_URI
                        Me.lblKasiBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_URI1
                        Me.lblKasiBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_URI2
                        '◇設定説明文字列格納
                        With Me.m_BunKmkSetumei.Kasi
                            .SplitFlag = C_BUN_KMK_SETUMEI_URI_FL
                            .SplitAccount1 = C_BUN_KMK_SETUMEI_URI_KMK1
                            .SplitAccount2 = C_BUN_KMK_SETUMEI_URI_KMK2
                        End With
                    Case enmBunKmkType.PurchaseConversion                   '仕入/加工賃科目の分割
                        Me.lblKasiBunKmk_Title.Text = C_BUN_KMK_TITLE_SIR
                        Me.lblKasiBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_SIR1
                        Me.lblKasiBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_SIR2
                        '◇設定説明文字列格納
                        With Me.m_BunKmkSetumei.Kasi
                            .SplitFlag = C_BUN_KMK_SETUMEI_SIR_FL
                            .SplitAccount1 = C_BUN_KMK_SETUMEI_SIR_KMK1
                            .SplitAccount2 = C_BUN_KMK_SETUMEI_SIR_KMK2
                        End With
                    Case Else
                        Me.lblKasiBunKmk_Title.Text = ""
                        Me.lblKasiBunKmk_SubTitle1.Text = ""
                        Me.lblKasiBunKmk_SubTitle2.Text = ""
                End Select

            ' Any value other than Kari or Kasi hides and resets both groups, and m_BunKmkSetumei
            ' keeps only what Initialize set.
            Case Else                           '「分割科目」コントロール群を両面の倉庫へ戻す
                With Me.lblKariBunKmk_Title
                    .Text = ""
                    .Visible = False
                End With

                With Me.chkKariBunFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With

                With Me.txtKariBunKmkCd1
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKariBunKmk_SubTitle1
                    .Text = ""
                    .Visible = False
                End With

                With Me.txtKariBunKmkCd2
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKariBunKmk_SubTitle2
                    .Text = ""
                    .Visible = False
                End With

                With Me.lblKasiBunKmk_Title
                    .Text = ""
                    .Visible = False
                End With

                With Me.chkKasiBunFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                With Me.CreditBreakdownCode1Text
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKasiBunKmk_SubTitle1
                    .Text = ""
                    .Visible = False
                End With
                With Me.CreditBreakdownCode2Text
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKasiBunKmk_SubTitle2
                    .Text = ""
                    .Visible = False
                End With

        End Select

    End Sub

    ''' <summary>
    ''' 説明ラベルコントロールへ説明文字列を設定します
    ''' </summary>
    ''' <param name="PI_CtrlName">[In]コントロール名称</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String)

        '====================
        '説明表示クリア
        '====================
        Me.lblSetumei.Text = ""

        '====================
        'コントロール名称議判断
        '====================
        Select Case PI_CtrlName
            ' Matching uses each control's Name read at run time, so PI_CtrlName must be the Name
            ' of one of these form controls. A name that is not listed leaves the label empty
            ' because it was cleared above. If two cases ever held the same name, the first one
            ' would win.
            Case Me.txtKikanFl.Name
                Me.lblSetumei.Text = "【期間フラグ】ふくろうでは「1:通常」固定となります"
            Case Me.txtDenpyoYmd.Name
                Me.lblSetumei.Text = "【伝票日付】生成元の伝票日付を転送します"
            Case Me.txtDenpyoNo.Name
                Me.lblSetumei.Text = "【伝票番号】大臣受入時の自動付番となります。（※大臣側の設定で「受入時に自動付番＝ON」にしておいて下さい）"
            Case Me.txtDenpyoBmn.Name
                Me.lblSetumei.Text = "【伝票部門】ふくろうでは科目ごとの部門指定のみ対応します"
            Case Me.chkKariBmnFl.Name
                Me.lblSetumei.Text = "【借方部門使用フラッグ】チェックON=部課マスタ.大臣部門をコンバートします。OFF=借方部門の入力可になります"
            Case Me.txtKariBmnCd.Name
                Me.lblSetumei.Text = "【借方部門】省略または大蔵大臣の部門を入力して下さい"
            Case Me.chkKasiBmnFl.Name
                Me.lblSetumei.Text = "【貸方部門使用フラッグ】チェックON=部課マスタ.大臣部門をコンバートします。OFF=貸方部門の入力可になります"
            Case Me.txtKasiBmnCd.Name
                Me.lblSetumei.Text = "【貸方部門】省略または大蔵大臣の部門を入力して下さい"
            Case Me.DebitAccountCode.Name
                Me.lblSetumei.Text = "【借方科目】大蔵大臣の科目を入力して下さい"
            Case Me.CreditAccountCode.Name
                Me.lblSetumei.Text = "【貸方科目】大蔵大臣の科目を入力して下さい"
            ' The split-account entries append the per-side strings stored by SetBunKmkVisible, so
            ' the text follows the split type last chosen for that side.
            Case Me.chkKariBunFl.Name
                Me.lblSetumei.Text = "【借方科目分割フラッグ】" & Me.m_BunKmkSetumei.Kari.SplitFlag
            Case Me.txtKariBunKmkCd1.Name
                Me.lblSetumei.Text = "【借方分割科目1】" & Me.m_BunKmkSetumei.Kari.SplitAccount1
            Case Me.txtKariBunKmkCd2.Name
                Me.lblSetumei.Text = "【借方分割科目2】" & Me.m_BunKmkSetumei.Kari.SplitAccount2
            Case Me.chkKasiBunFl.Name
                Me.lblSetumei.Text = "【貸方科目分割フラッグ】" & Me.m_BunKmkSetumei.Kasi.SplitFlag
            Case Me.CreditBreakdownCode1Text.Name
                Me.lblSetumei.Text = "【貸方分割科目1】" & Me.m_BunKmkSetumei.Kasi.SplitAccount1
            Case Me.CreditBreakdownCode2Text.Name
                Me.lblSetumei.Text = "【貸方分割科目2】" & Me.m_BunKmkSetumei.Kasi.SplitAccount2
            ' The OFF wording depends on whether DebitSubAccountCode is visible at the moment the
            ' help is shown, so it follows whatever code last set that visibility.
            Case Me.chkKariHjoFl.Name
                Dim wszText As String = "【借方補助使用フラッグ】チェックON=大臣補助をコンバートします。"
                If Me.DebitSubAccountCode.Visible = True Then       '分割補助科目として入力可能属性の場合
                    wszText = wszText & "OFF=借方補助の入力可になります"
                Else
                    wszText = wszText & "OFF=借方補助はSPACEとして処理されます"
                End If                                              '分割補助科目として入力可能属性の場合分岐終了
                Me.lblSetumei.Text = wszText
            Case Me.DebitSubAccountCode.Name
                Me.lblSetumei.Text = "【借方補助】省略または大蔵大臣の補助科目を入力して下さい"
            ' The same rule as the debit flag applies here, checking the visibility of
            ' CreditSubAccountCode instead.
            Case Me.chkKasiHjoFl.Name
                Dim wszText As String = "【貸方補助使用フラッグ】チェックON=大臣補助をコンバートします。"
                If Me.CreditSubAccountCode.Visible = True Then      '分割補助科目として入力可能属性の場合
                    wszText = wszText & "OFF=貸方補助の入力可になります"
                Else
                    wszText = wszText & "OFF=貸方補助はSPACEとして処理されます"
                End If                                              '分割補助科目として入力可能属性の場合分岐終了
                Me.lblSetumei.Text = wszText
            Case Me.CreditSubAccountCode.Name
                Me.lblSetumei.Text = "【貸方補助】省略または大蔵大臣の補助科目を入力して下さい"
            Case Me.txtKariGak.Name
                Me.lblSetumei.Text = "【借方金額】税込金額で受け入れます"
            Case Me.txtKasiGak.Name
                Me.lblSetumei.Text = "【貸方金額】税込金額で受け入れます"
            Case Me.txtKariZei.Name
                Me.lblSetumei.Text = "【借方消費税】内税額を集計して受け入れます"
            Case Me.txtKasiZei.Name
                Me.lblSetumei.Text = "【貸方消費税】内税額を集計して受け入れます"
            Case Me.txtKariZeiKbn.Name
                Me.lblSetumei.Text = "【借方税区分】大蔵大臣側での自動設定となります"
            Case Me.txtKasiZeiKbn.Name
                Me.lblSetumei.Text = "【貸方税区分】大蔵大臣側での自動設定となります"
            Case Me.txtKariZeiFl.Name
                Me.lblSetumei.Text = "【借方税フラグ】システムで設定します"
            Case Me.txtKasiZeiFl.Name
                Me.lblSetumei.Text = "【貸方税フラグ】システムで設定します"
            Case Me.txtKariJigyo.Name
                Me.lblSetumei.Text = "【借方事業区分】大蔵大臣側での自動設定となります"
            Case Me.CreditBusinessCode.Name
                Me.lblSetumei.Text = "【貸方事業区分】大蔵大臣側での自動設定となります"
            Case Me.SummaryText.Name
                Me.lblSetumei.Text = "【摘要】省略時はシステムで設定しますが、入力した場合はそちらを優先します"
            Case Me.cboFusen.Name
                Me.lblSetumei.Text = "【付箋】リストから選択して下さい"
            Case Me.txtDensiBunsyo.Name
                Me.lblSetumei.Text = "【電子文書】全角127文字、半角255文字まで入力できます"

            ' The buttons are listed too, so focusing OK or Cancel also updates the help line.
            Case Me.btnOk.Name
                Me.lblSetumei.Text = "【OK】入力/変更内容を反映して主画面に戻ります"
            Case Me.btnCancel.Name
                Me.lblSetumei.Text = "【キャンセル】入力/変更内容を破棄して主画面に戻ります"
        End Select

    End Sub

    ''' <summary>
    ''' コントロール位置決定から移動してきた関数。
    ''' 子コントロールを使用可否に設定します。
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <param name="PI_ChildEnabled"></param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        ' Walks the direct children of PI_Container. Only controls whose type name is in the first
        ' list change Enabled, so labels and other types keep their state.
        For Each wControl As Control In PI_Container.Controls

            ' TypeName gives the exact class name, so a subclass of one of these controls that has
            ' its own name is not matched and would need to be added to the list.
            Select Case TypeName(wControl)
                ' Button is included, so buttons inside a container are enabled or disabled
                ' together with the inputs. This can override what ChangeOkBtnStateToCanUse set on
                ' btnOk.
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    wControl.Enabled = PI_ChildEnabled
                ' Only Panel and GroupBox are descended into, so input controls inside any other
                ' kind of container are not reached. The container itself keeps its own Enabled
                ' value and its children change one by one.
                Case "Panel", "GroupBox"
                    If wControl.HasChildren = True Then Call SetChildCtrlEnabled(wControl, PI_ChildEnabled)
            End Select

        Next

    End Sub

    ''' <summary>
    ''' コントロール位置決定から移動してきた関数。
    ''' 子コントロールのModifyフラグを初期化します
    ''' </summary>
    ''' <param name="PI_Container">[In]親コントロール</param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlModified(ParamArray PI_Container() As Control)

        ' ParamArray allows several containers in one call, for example resetting a panel and a
        ' group box together. A call with no arguments does nothing because the loop runs zero
        ' times.
        For wwk As Integer = 0 To PI_Container.Length - 1
            For Each wControl As Control In PI_Container(wwk).Controls

                Select Case TypeName(wControl)
                    ' Only editor types are listed because the cast needs them to derive from
                    ' EditBase. Adding a type that does not would throw InvalidCastException.
                    ' Check, radio and button controls are not reset here.
                    Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox"
                        CType(wControl, EditBase).Modified = False
                    Case "Panel", "GroupBox"
                        ' The recursive call passes the nested container as a one-element
                        ' ParamArray.
                        If wControl.HasChildren = True Then Call InitChildCtrlModified(wControl)
                End Select

            Next
        Next

    End Sub

    ''' <summary>
    ''' 確定ボタンを使用可能に変更します
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeOkBtnStateToCanUse()
        ' This only ever enables the button, and only when m_CanEdit is True. When editing is not
        ' allowed the button keeps its current state, and nothing here disables it. Checking
        ' Enabled first skips the assignment when the button is already on.
        If Me.m_CanEdit = True Then
            If Me.btnOk.Enabled = False Then
                Me.btnOk.Enabled = True
            End If
        End If
    End Sub

#End Region


End Class
