' Rebuilds the summary form's selection controls when the voucher type changes, keeps the from/to
' range pairs in order, and lets the user pick an output folder. cboDenpyo_Validated calls
' DenpyoChanged, which calls SetCboSyukei to refill the four aggregation combos in _summaryCombos
' through one of the SetSyukeiItem_* builders. DenpyoChanged then rebuilds lstOutputItem and calls
' SetCboSortItem, which reads both of those, so the order of these calls matters. The functions
' report failure by returning -255 and filling a ByRef message string, and only the event handlers
' show that text, in a dialog. The format combo cboSyosiki's Tag decides which default selections
' are applied.
Imports GrapeCity.Win.Input.Interop

Partial Public Class TotalSummaryForm
    Inherits FRM_COM01_001

#Region " 入力項目の値変更時処理 "
    ''' <summary>
    ''' Runs once the voucher-type combo has passed validation. A failure message returned by
    ''' DenpyoChanged and an exception caught here both end up in strErrMsg, and the Finally block
    ''' shows either one in the same dialog.
    ''' </summary>
    Private Sub cboDenpyo_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDenpyo.Validated
        Dim strErrMsg As String = ""

        Try
            ' Modified stays True until DenpyoChanged clears it at the very end, so an unchanged
            ' value does nothing, while a rebuild that failed part way is tried again on the next
            ' validation.
            If cboDenpyo.Modified = False Then Exit Sub

            Call DenpyoChanged(strErrMsg)

            Exit Sub

        Catch ex As Exception
            ' The StackTrace is created inside this handler, so frame 0 names this method and its
            ' class; both are appended under the exception text to show where the error came from.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            ' An empty message means success, or that the combo had not been modified.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 伝票区分コンボ値変更時処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了、0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function DenpyoChanged(ByRef PO_ErrMsg As String) As Integer

        ' Preset to the failure code so that every early Exit Function, and every exception caught
        ' below, returns -255; only the last step of the Try sets 0.
        DenpyoChanged = -255

        Try
            PO_ErrMsg = ""

            ' With nothing selected the function returns success without resetting anything, and
            ' Modified stays set.
            If Me.cboDenpyo.SelectedIndex = -1 Then
                Return 0
            End If

            '集計選択コンボの設定(選択された伝票区分）
            If SetCboSyukei(CType(Me.cboDenpyo.SelectedItem.Tag, SummaryQueries.enmDenpyo), PO_ErrMsg) < 0 Then
                ' SetCboSyukei has already put its message in PO_ErrMsg. Leaving here keeps the
                ' output list, checkboxes and sort combos as they were for the previous voucher
                ' type.
                Exit Function
            End If

            '出力項目リストの初期化
            With lstOutputItem.Items
                ' The list is rebuilt from scratch. A Tag that matches none of the three cases
                ' below leaves it empty, and SetCboSortItem then adds no output-item entries to
                ' the sort combos.
                .Clear()

                ' SetCboSortItem appends these names after its blank entry and its four
                ' aggregation entries, in the same order. In a sort combo the first output item
                ' therefore sits at index 5. For example, with sales selected, "純売上額" becomes
                ' index 9.
                Select Case CType(Me.cboDenpyo.SelectedItem.Tag, SummaryQueries.enmDenpyo)
                    Case SummaryQueries.enmDenpyo.Order
                        '受注データの場合
                        .Add("受注(売上)額")
                        .Add("受注(値引)額")
                        .Add("受注(経費)額")
                        .Add("受注額")
                        .Add("受注額累計")
                        .Add("粗利額")
                        .Add("粗利率")
                        .Add("粗利額累計")
                        .Add("受注数量")
                        .Add("受注数量累計")
                        .Add("平均受注単価")
                        .Add("受注残金額")
                        .Add("受注残数量")

                    Case SummaryQueries.enmDenpyo.Uri
                        '売上データの場合
                        .Add("売上額")
                        .Add("返品額")
                        .Add("値引額")
                        .Add("経費額")
                        .Add("純売上額")
                        .Add("純売上額累計")
                        .Add("粗利額")
                        .Add("粗利率")
                        .Add("粗利額累計")
                        .Add("売上数量")
                        .Add("返品数量")
                        .Add("純売上数量")
                        .Add("純売上数量累計")
                        .Add("平均売上単価")

                    Case SummaryQueries.enmDenpyo.Purchase
                        '仕入データの場合
                        .Add("仕入額")
                        .Add("返品額")
                        .Add("値引額")
                        .Add("経費額")
                        .Add("純仕入額")
                        .Add("純仕入額累計")
                        .Add("仕入数量")
                        .Add("返品数量")
                        .Add("純仕入数量")
                        .Add("純仕入数量累計")
                        .Add("平均仕入単価")

                End Select

            End With

            '出力チェックボックス初期化
            chkCodeOn1.Checked = False
            chkCodeOn2.Checked = False
            chkCodeOn3.Checked = False
            chkCodeOn4.Checked = False
            TotalCheck1.Checked = False
            TotalCheck2.Checked = False
            TotalOn3Check.Checked = False
            chkKaiSheet.Checked = False
            TaxIncludedCheck.Checked = False

            '消費税計算方法初期化
            cboZeiSyutuHou.SelectedIndex = FK01.gunyZEI_SANSYUTU

            '親子集約初期化
            ParentAggregateCombo.SelectedIndex = 0

            '選択項目リストの初期化
            Me.lstSelectItem.Items.Clear()

            '並び順項目コンボ初期化
            If SetCboSortItem(PO_ErrMsg) < 0 Then
                ' Must run after both SetCboSyukei and the output-list rebuild above, because it
                ' builds its entries from the current aggregation selections and from
                ' lstOutputItem.
                Exit Function
            End If

            '並び順種別コンボ初期化
            For i As Integer = 0 To 3
                ' Resets four sort-type combos to their first entry. The loop bounds match the
                ' four sort-item combos filled by SetCboSortItem.
                m_ctlCboSortType(i).SelectedIndex = 0
            Next

            '並び順項目コンボ初期化
            If CInt(cboSyosiki.SelectedItem.Tag) = 0 Then
                ' Index 1 is the "集計項目1" entry that SetCboSortItem places after the blank at index
                ' 0. For format Tag 0 only the first sort key is preset and the rest are left
                ' blank.
                Me.cboSortItem1.SelectedIndex = 1
                Me.cboSortItem2.SelectedIndex = 0
                Me.cboSortItem3.SelectedIndex = 0
                Me.cboSortItem4.SelectedIndex = 0
            Else
                ' For any format other than Tag 0, index 2 ("集計項目2") is also preset as the second
                ' sort key.
                Me.cboSortItem1.SelectedIndex = 1
                Me.cboSortItem2.SelectedIndex = 2
                Me.cboSortItem3.SelectedIndex = 0
                Me.cboSortItem4.SelectedIndex = 0
            End If

            ' A Tag of -1 or 0 is treated as the customer side; every other value switches the
            ' label and both code boxes to the supplier master. The code boxes are cleared in both
            ' branches, so a code from the master used before cannot stay in the range.
            If CInt(cboDenpyo.SelectedItem.Tag) = -1 Or _
               CInt(cboDenpyo.SelectedItem.Tag) = 0 Then

                Me.lblTokskTitle.Text = "得意先"

                Me.txtTokskCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                Me.txtTokskCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                Me.txtTokskCdFr.Text = ""
                Me.txtTokskCdTo.Text = ""
            Else
                Me.lblTokskTitle.Text = "仕入先"

                Me.txtTokskCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                Me.txtTokskCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                Me.txtTokskCdFr.Text = ""
                Me.txtTokskCdTo.Text = ""
            End If

            '変更フラグクリア
            Me.cboDenpyo.Modified = False
            ' Reached only when every step succeeded. Modified was cleared just before, so
            ' validating the same value again triggers nothing.
            DenpyoChanged = 0

        Catch ex As Exception
            ' The function still returns -255, and the caller shows this text.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStackTrace.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 集計選択コンボの設定
    ''' </summary>
    ''' <param name="PI_Denpyo">集計対象伝票区分</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了、0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetCboSyukei(ByVal PI_Denpyo As SummaryQueries.enmDenpyo, ByRef PO_ErrMsg As String) As Integer

        ' Same convention as DenpyoChanged: the function returns -255 unless the loop and the
        ' presets all complete.
        SetCboSyukei = -255

        Dim ctlCombo As Ctl_GcColorCombo = Nothing

        Try
            PO_ErrMsg = ""

            Dim blnNeedBlank As Boolean

            ' Each of the four combos is cleared and refilled. blnNeedBlank decides whether its
            ' blank "none" entry is visible. Example: with format Tag 0, combos 2 to 4 offer the
            ' blank; with any other format only combos 3 and 4 do.
            For i As Integer = 0 To 3
                Select Case i
                    Case 0
                        '１項目めは空白なし
                        blnNeedBlank = False
                    Case 1
                        '２項目めは書式により空白あり
                        If CInt(cboSyosiki.SelectedItem.Tag) = 0 Then
                            blnNeedBlank = True
                        Else
                            blnNeedBlank = False
                        End If
                    Case Else
                        '３項目め以降は必ず空白あり
                        blnNeedBlank = True
                End Select

                ' Refers to the shared combo array rather than a copy, so clearing and adding
                ' below act on the form's control.
                ctlCombo = _summaryCombos(i)

                '集計選択コンボ初期化
                ctlCombo.Items.Clear()

                '集計選択コンボにアイテムをセットする
                '伝票区分をもとに、振り分けるメソッドを呼び出す
                Select Case PI_Denpyo
                    ' A PI_Denpyo matching none of these cases leaves that combo empty after the
                    ' Clear above.
                    Case SummaryQueries.enmDenpyo.Order
                        '（１）受注データの場合
                        Call SetSyukeiItem_Jyu(blnNeedBlank, ctlCombo)
                    Case SummaryQueries.enmDenpyo.Uri
                        '（２）売上データの場合
                        Call SetSyukeiItem_Uri(blnNeedBlank, ctlCombo)
                    Case SummaryQueries.enmDenpyo.Purchase
                        '（３）仕入データの場合
                        Call SetSyukeiItem_Sir(blnNeedBlank, ctlCombo)
                End Select
            Next

            '集計選択コンボ初期値
            If CInt(cboSyosiki.SelectedItem.Tag) = 0 Then
                ' In the lists built by the SetSyukeiItem_* methods, the entry at index i carries
                ' the value i, and index 0 is the blank "none" entry. These presets choose
                ' positions, not specific key constants.
                Me.AggregateCombo1.SelectedIndex = 1
                Me.AggregateCombo2.SelectedIndex = 0
                Me.AggregateCombo3.SelectedIndex = 0
                Me.AggregateCombo4.SelectedIndex = 0
            Else
                Me.AggregateCombo1.SelectedIndex = 1
                Me.AggregateCombo2.SelectedIndex = 2
                Me.AggregateCombo3.SelectedIndex = 0
                Me.AggregateCombo4.SelectedIndex = 0
            End If

            SetCboSyukei = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStackTrace.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 受注用集計選択コンボアイテムセット
    ''' </summary>
    ''' <param name="PI_NeedBlank">空白行必要フラグ
    ''' <para>True:必要 False:不要</para></param>
    ''' <param name="PO_Cbo">格納先コンボボックス</param>
    ''' <remarks></remarks>
    Private Sub SetSyukeiItem_Jyu(ByVal PI_NeedBlank As Boolean, ByRef PO_Cbo As Ctl_GcColorCombo)

        Dim strCode As String
        Dim blnVisible As Boolean

        ' Adds exactly 22 entries, for i from 0 to 21. Each i is matched against the order
        ' group-key constants. An i that equals no constant still gets an empty, visible entry, so
        ' position i in the combo always carries the value i.
        For i As Integer = 0 To 21
            strCode = ""
            blnVisible = True
            Select Case i
                '受注集計コード
                Case SummaryQueries.OrderGroupKey.Nasi
                    strCode = ""
                    ' The "none" entry is hidden rather than left out, so the index and value of
                    ' every later entry do not shift.
                    blnVisible = PI_NeedBlank
                Case SummaryQueries.OrderGroupKey.Toksk
                    strCode = "得意先コード＋得意先名１"
                Case SummaryQueries.OrderGroupKey.Item
                    strCode = "商品コード＋商品名"
                Case SummaryQueries.OrderGroupKey.TokskBnr1
                    strCode = "得意先分類コード＋得意先分類名１"
                Case SummaryQueries.OrderGroupKey.TokskBnr2
                    strCode = "得意先分類コード＋得意先分類名２"
                Case SummaryQueries.OrderGroupKey.TokskBnr3
                    strCode = "得意先分類コード＋得意先分類名３"
                Case SummaryQueries.OrderGroupKey.TokskBnr4
                    strCode = "得意先分類コード＋得意先分類名４"
                Case SummaryQueries.OrderGroupKey.TokskBnr5
                    strCode = "得意先分類コード＋得意先分類名５"
                Case SummaryQueries.OrderGroupKey.ItemBanner1
                    strCode = "商品分類コード＋商品分類名１"
                Case SummaryQueries.OrderGroupKey.ItemBanner2
                    strCode = "商品分類コード＋商品分類名２"
                Case SummaryQueries.OrderGroupKey.ItemBanner3
                    strCode = "商品分類コード＋商品分類名３"
                Case SummaryQueries.OrderGroupKey.ItemBanner4
                    strCode = "商品分類コード＋商品分類名４"
                Case SummaryQueries.OrderGroupKey.ItemBanner5
                    strCode = "商品分類コード＋商品分類名５"
                Case SummaryQueries.OrderGroupKey.ItemBanner6
                    strCode = "商品分類コード＋商品分類名６"
                Case SummaryQueries.OrderGroupKey.DenTanto
                    strCode = "受注担当者コード＋担当者名"
                Case SummaryQueries.OrderGroupKey.VoucherBusiness
                    strCode = "受注事業所コード＋事業所名"
                Case SummaryQueries.OrderGroupKey.DenBuka
                    strCode = "受注部課コード＋部課名"
                Case SummaryQueries.OrderGroupKey.VoucherArea
                    strCode = "受注地区コード＋地区名"
                    ' The area key keeps its position but is hidden, so it cannot be picked from
                    ' the list.
                    blnVisible = False
                Case SummaryQueries.OrderGroupKey.EigTanto
                    strCode = "得意先主担当者コード＋主担当者名"
                Case SummaryQueries.OrderGroupKey.Nengetu
                    strCode = "年月度"
                Case SummaryQueries.OrderGroupKey.VoucherDate
                    strCode = "受注日"
                Case SummaryQueries.OrderGroupKey.DeliveryDate
                    strCode = "明細納期"

            End Select

            '集計選択コンボセット
            PO_Cbo.AddList(strCode, i)
            ' AddList has just appended the entry, so the last item is the one whose visibility is
            ' set here.
            PO_Cbo.Items(PO_Cbo.Items.Count - 1).Visible = blnVisible

        Next

    End Sub

    ''' <summary>
    ''' 売上用集計選択コンボアイテムセット
    ''' </summary>
    ''' <param name="PI_NeedBlank">空白行必要フラグ
    ''' <para>True:必要 False:不要</para></param>
    ''' <param name="PO_Cbo">格納先コンボボックス</param>
    ''' <remarks></remarks>
    Private Sub SetSyukeiItem_Uri(ByVal PI_NeedBlank As Boolean, ByRef PO_Cbo As Ctl_GcColorCombo)

        Dim strCode As String
        Dim blnVisible As Boolean

        ' Adds 21 entries (0 to 20) and matches each against the sales group-key constants. Unlike
        ' the order list, there is no delivery-date entry.
        For i As Integer = 0 To 20
            strCode = ""
            blnVisible = True
            Select Case i
                '売上集計コード
                Case SummaryQueries.enmSyukei_Uri.Nasi
                    strCode = ""
                    ' Same rule as the order list: the blank entry is shown only when the caller
                    ' asks for it.
                    blnVisible = PI_NeedBlank
                Case SummaryQueries.enmSyukei_Uri.Toksk
                    strCode = "得意先コード＋得意先名１"
                Case SummaryQueries.enmSyukei_Uri.Item
                    strCode = "商品コード＋商品名"
                Case SummaryQueries.enmSyukei_Uri.TokskBnr1
                    strCode = "得意先分類コード＋得意先分類名１"
                Case SummaryQueries.enmSyukei_Uri.TokskBnr2
                    strCode = "得意先分類コード＋得意先分類名２"
                Case SummaryQueries.enmSyukei_Uri.TokskBnr3
                    strCode = "得意先分類コード＋得意先分類名３"
                Case SummaryQueries.enmSyukei_Uri.TokskBnr4
                    strCode = "得意先分類コード＋得意先分類名４"
                Case SummaryQueries.enmSyukei_Uri.TokskBnr5
                    strCode = "得意先分類コード＋得意先分類名５"
                Case SummaryQueries.enmSyukei_Uri.ItemBanner1
                    strCode = "商品分類コード＋商品分類名１"
                Case SummaryQueries.enmSyukei_Uri.ItemBanner2
                    strCode = "商品分類コード＋商品分類名２"
                Case SummaryQueries.enmSyukei_Uri.ItemBanner3
                    strCode = "商品分類コード＋商品分類名３"
                Case SummaryQueries.enmSyukei_Uri.ItemBanner4
                    strCode = "商品分類コード＋商品分類名４"
                Case SummaryQueries.enmSyukei_Uri.ItemBanner5
                    strCode = "商品分類コード＋商品分類名５"
                Case SummaryQueries.enmSyukei_Uri.ItemBanner6
                    strCode = "商品分類コード＋商品分類名６"
                Case SummaryQueries.enmSyukei_Uri.DenTanto
                    strCode = "売上担当者コード＋担当者名"
                Case SummaryQueries.enmSyukei_Uri.VoucherBusiness
                    strCode = "売上事業所コード＋事業所名"
                Case SummaryQueries.enmSyukei_Uri.DenBuka
                    strCode = "売上部課コード＋部課名"
                Case SummaryQueries.enmSyukei_Uri.VoucherArea
                    strCode = "売上地区コード＋地区名"
                    blnVisible = False
                Case SummaryQueries.enmSyukei_Uri.EigTanto
                    strCode = "得意先主担当者コード＋主担当者名"
                Case SummaryQueries.enmSyukei_Uri.Nengetu
                    strCode = "年月度"
                Case SummaryQueries.enmSyukei_Uri.VoucherDate
                    strCode = "売上日"

            End Select

            '集計選択コンボセット
            PO_Cbo.AddList(strCode, i)
            ' Sets visibility on the entry just appended, as in the order builder.
            PO_Cbo.Items(PO_Cbo.Items.Count - 1).Visible = blnVisible

        Next

    End Sub

    ''' <summary>
    ''' 発注用集計選択コンボアイテムセット
    ''' </summary>
    ''' <param name="PI_NeedBlank">空白行必要フラグ
    ''' <para>True:必要 False:不要</para></param>
    ''' <param name="PO_Cbo">格納先コンボボックス</param>
    ''' <remarks></remarks>
    Private Sub SetSyukeiItem_Htu(ByVal PI_NeedBlank As Boolean, ByRef PO_Cbo As Ctl_GcColorCombo)

        Dim strCode As String
        Dim blnVisible As Boolean

        ' Same layout as the order builder, but for purchase orders, with supplier-based keys. It
        ' has 22 entries, and index 21 is matched against the delivery-date key.
        For i As Integer = 0 To 21
            strCode = ""
            blnVisible = True
            Select Case i
                '発注集計コード
                Case SummaryQueries.PurchaseOrderGroupKey.Nasi
                    strCode = ""
                    blnVisible = PI_NeedBlank
                Case SummaryQueries.PurchaseOrderGroupKey.Sirsk
                    strCode = "仕入先コード＋仕入先名１"
                Case SummaryQueries.PurchaseOrderGroupKey.Item
                    strCode = "商品コード＋商品名"
                Case SummaryQueries.PurchaseOrderGroupKey.SirskBnr1
                    strCode = "仕入先分類コード＋仕入先分類名１"
                Case SummaryQueries.PurchaseOrderGroupKey.SirskBnr2
                    strCode = "仕入先分類コード＋仕入先分類名２"
                Case SummaryQueries.PurchaseOrderGroupKey.SirskBnr3
                    strCode = "仕入先分類コード＋仕入先分類名３"
                Case SummaryQueries.PurchaseOrderGroupKey.SirskBnr4
                    strCode = "仕入先分類コード＋仕入先分類名４"
                Case SummaryQueries.PurchaseOrderGroupKey.SirskBnr5
                    strCode = "仕入先分類コード＋仕入先分類名５"
                Case SummaryQueries.PurchaseOrderGroupKey.ItemBanner1
                    strCode = "商品分類コード＋商品分類名１"
                Case SummaryQueries.PurchaseOrderGroupKey.ItemBanner2
                    strCode = "商品分類コード＋商品分類名２"
                Case SummaryQueries.PurchaseOrderGroupKey.ItemBanner3
                    strCode = "商品分類コード＋商品分類名３"
                Case SummaryQueries.PurchaseOrderGroupKey.ItemBanner4
                    strCode = "商品分類コード＋商品分類名４"
                Case SummaryQueries.PurchaseOrderGroupKey.ItemBanner5
                    strCode = "商品分類コード＋商品分類名５"
                Case SummaryQueries.PurchaseOrderGroupKey.ItemBanner6
                    strCode = "商品分類コード＋商品分類名６"
                Case SummaryQueries.PurchaseOrderGroupKey.DenTanto
                    strCode = "発注担当者コード＋担当者名"
                Case SummaryQueries.PurchaseOrderGroupKey.VoucherBusiness
                    strCode = "発注事業所コード＋事業所名"
                Case SummaryQueries.PurchaseOrderGroupKey.DenBuka
                    strCode = "発注部課コード＋部課名"
                Case SummaryQueries.PurchaseOrderGroupKey.VoucherArea
                    strCode = "発注地区コード＋地区名"
                    blnVisible = False
                Case SummaryQueries.PurchaseOrderGroupKey.EigTanto
                    strCode = "仕入先主担当者コード＋主担当者名"
                Case SummaryQueries.PurchaseOrderGroupKey.Nengetu
                    strCode = "年月度"
                Case SummaryQueries.PurchaseOrderGroupKey.VoucherDate
                    strCode = "発注日"
                Case SummaryQueries.PurchaseOrderGroupKey.DeliveryDate
                    strCode = "明細納期"

            End Select

            '集計選択コンボセット
            PO_Cbo.AddList(strCode, i)
            ' Visibility applies to the entry just appended.
            PO_Cbo.Items(PO_Cbo.Items.Count - 1).Visible = blnVisible

        Next

    End Sub

    ''' <summary>
    ''' 仕入用集計選択コンボアイテムセット
    ''' </summary>
    ''' <param name="PI_NeedBlank">空白行必要フラグ
    ''' <para>True:必要 False:不要</para></param>
    ''' <param name="PO_Cbo">格納先コンボボックス</param>
    ''' <remarks></remarks>
    Private Sub SetSyukeiItem_Sir(ByVal PI_NeedBlank As Boolean, ByRef PO_Cbo As Ctl_GcColorCombo)

        Dim strCode As String
        Dim blnVisible As Boolean

        ' Adds 21 entries (0 to 20) keyed by the purchase group-key constants. Like the sales
        ' list, it has no delivery-date entry.
        For i As Integer = 0 To 20
            strCode = ""
            blnVisible = True
            Select Case i
                '仕入集計コード
                Case SummaryQueries.PurchaseGroupKey.Nasi
                    strCode = ""
                    blnVisible = PI_NeedBlank
                Case SummaryQueries.PurchaseGroupKey.Sirsk
                    strCode = "仕入先コード＋仕入先名１"
                Case SummaryQueries.PurchaseGroupKey.Item
                    strCode = "商品コード＋商品名"
                Case SummaryQueries.PurchaseGroupKey.SirskBnr1
                    strCode = "仕入先分類コード＋仕入先分類名１"
                Case SummaryQueries.PurchaseGroupKey.SirskBnr2
                    strCode = "仕入先分類コード＋仕入先分類名２"
                Case SummaryQueries.PurchaseGroupKey.SirskBnr3
                    strCode = "仕入先分類コード＋仕入先分類名３"
                Case SummaryQueries.PurchaseGroupKey.SirskBnr4
                    strCode = "仕入先分類コード＋仕入先分類名４"
                Case SummaryQueries.PurchaseGroupKey.SirskBnr5
                    strCode = "仕入先分類コード＋仕入先分類名５"
                Case SummaryQueries.PurchaseGroupKey.ItemBanner1
                    strCode = "商品分類コード＋商品分類名１"
                Case SummaryQueries.PurchaseGroupKey.ItemBanner2
                    strCode = "商品分類コード＋商品分類名２"
                Case SummaryQueries.PurchaseGroupKey.ItemBanner3
                    strCode = "商品分類コード＋商品分類名３"
                Case SummaryQueries.PurchaseGroupKey.ItemBanner4
                    strCode = "商品分類コード＋商品分類名４"
                Case SummaryQueries.PurchaseGroupKey.ItemBanner5
                    strCode = "商品分類コード＋商品分類名５"
                Case SummaryQueries.PurchaseGroupKey.ItemBanner6
                    strCode = "商品分類コード＋商品分類名６"
                Case SummaryQueries.PurchaseGroupKey.DenTanto
                    strCode = "仕入担当者コード＋担当者名"
                Case SummaryQueries.PurchaseGroupKey.VoucherBusiness
                    strCode = "仕入事業所コード＋事業所名"
                Case SummaryQueries.PurchaseGroupKey.DenBuka
                    strCode = "仕入部課コード＋部課名"
                Case SummaryQueries.PurchaseGroupKey.VoucherArea
                    strCode = "仕入地区コード＋地区名"
                    blnVisible = False
                Case SummaryQueries.PurchaseGroupKey.EigTanto
                    strCode = "仕入先主担当者コード＋主担当者名"
                Case SummaryQueries.PurchaseGroupKey.Nengetu
                    strCode = "年月度"
                Case SummaryQueries.PurchaseGroupKey.VoucherDate
                    strCode = "仕入日"

            End Select

            '集計選択コンボセット
            PO_Cbo.AddList(strCode, i)
            ' The entry just added gets its visibility, so the hidden blank and area entries keep
            ' their positions.
            PO_Cbo.Items(PO_Cbo.Items.Count - 1).Visible = blnVisible
        Next

    End Sub

    ''' <summary>
    ''' 並び順項目コンボの設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了、0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetCboSortItem(ByRef PO_ErrMsg As String) As Integer

        ' Fills each of the four sort-item combos with a blank at index 0, four aggregation
        ' entries at indexes 1 to 4 with values "SYUKEI_CD1" to "SYUKEI_CD4", then every name in
        ' lstOutputItem. There is no Try and PO_ErrMsg is never set, so the function always
        ' returns 0 and any exception goes to the caller's Catch.
        Dim ctlCombo As Ctl_GcColorCombo = Nothing
        Dim ascItem As ClassicComboItem

        For i As Integer = 0 To 3
            ctlCombo = m_ctlCboSortItem(i)
            '並び順項目コンボ初期化
            ctlCombo.Items.Clear()

            '①（空白）を追加する
            ascItem = New ClassicComboItem
            ' The blank entry has empty text and an empty value, so choosing it means no sort key
            ' at that level.
            ascItem.Content = ""
            ascItem.Value = ""
            ctlCombo.AddList(ascItem.Content.ToString, ascItem.Value)

            '②（集計選択された項目名）
            For j As Integer = 0 To 3
                Dim SyukeiName As String = ""

                ' SelectedIndex greater than 0 excludes both the blank at index 0 and no selection
                ' (-1). Example: aggregation combo 2 set to the item key gives "集計項目2
                ' (商品コード＋商品名)"; left blank, it gives just "集計項目2". Either way the value is
                ' "SYUKEI_CD2".
                If Me._summaryCombos(j).SelectedIndex > 0 Then
                    SyukeiName = Me._summaryCombos(j).SelectedItem.Text.ToString.Trim
                End If

                ascItem = New ClassicComboItem
                If SyukeiName <> "" Then
                    ascItem.Content = "集計項目" & CStr(j + 1) & " (" & SyukeiName & ")"
                Else
                    ascItem.Content = "集計項目" & CStr(j + 1)
                End If
                ' The value is tied to the aggregation slot, not to the key chosen in it, so a
                ' sort on "SYUKEI_CD1" follows whatever key is later chosen in the first
                ' aggregation combo.
                ascItem.Value = "SYUKEI_CD" & CStr(j + 1)

                If SyukeiName <> "" Then
                    ascItem.Visible = True
                Else
                    ascItem.Visible = False
                End If

                ctlCombo.AddList(ascItem.Content.ToString, ascItem.Value)
            Next

            '③（選択した項目名）
            With Me.lstOutputItem
                For j As Integer = 0 To .Items.Count - 1
                    ' Each output item's display text serves as both its content and its value, so
                    ' a sort on an output column is identified by that name.
                    Dim SelectItemName As String = .Items(j).ToString
                    ascItem = New ClassicComboItem
                    ascItem.Content = SelectItemName
                    ascItem.Value = SelectItemName
                    ascItem.Visible = False

                    ctlCombo.AddList(ascItem.Content.ToString, ascItem.Value)
                Next
            End With
        Next

        Return 0

    End Function

#End Region


#Region " 入力項目の相関チェック "
    Private Sub txtDenYmdFr_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDenYmdFr.Validated

        ' The dates are compared as trimmed strings, so the result follows time order only when
        ' both use the same fixed-width format. An empty To compares lower than any non-empty
        ' From, so it gets filled with the From value.
        If Trim(Me.txtDenYmdTo.Text) < Trim(Me.txtDenYmdFr.Text) Then
            Me.txtDenYmdTo.Text = Me.txtDenYmdFr.Text
        End If
    End Sub

    Private Sub txtTokskCdFr_Validated(sender As Object, e As EventArgs) Handles txtTokskCdFr.Validated

        ' A string comparison, so "A10" counts as lower than "A9". The name label is copied
        ' together with the code so that the name shown on the To side matches the copied code.
        If Trim(Me.txtTokskCdTo.Text) < Trim(Me.txtTokskCdFr.Text) Then
            Me.txtTokskCdTo.Text = Me.txtTokskCdFr.Text
            Me.lblTokskRmTo.Text = Me.lblTokskRmFr.Text
        End If
    End Sub

    Private Sub txtHinCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated

        ' The To item code and its displayed name are raised to the From values whenever To sorts
        ' below From as a string.
        If Trim(Me.txtHinCdTo.Text) < Trim(Me.txtHinCdFr.Text) Then
            Me.txtHinCdTo.Text = Me.txtHinCdFr.Text
            Me.ItemNameTo.Text = Me.ItemNameFrom.Text
        End If
    End Sub
#End Region

    Private Sub btnSansyoEdit_Click(sender As Object, e As EventArgs) Handles btnSansyo.Click

        ' Stays empty unless an exception occurs, so the Finally block shows a dialog only on
        ' failure.
        Dim strErrMsg As String = ""

        Try
            Using folderDlg As New FolderBrowserDialog
                ' Writing the trimmed text back means a path of only spaces is treated as empty
                ' below.
                Me.DirectoryNameText.Text = Me.DirectoryNameText.Text.Trim

                ' The dialog opens at the folder already entered; when none is entered, browsing
                ' starts from the Desktop.
                If Me.DirectoryNameText.Text <> "" Then
                    '選択済みのフォルダを指定する
                    folderDlg.SelectedPath = Me.DirectoryNameText.Text
                Else
                    'ルートフォルダを指定する
                    folderDlg.RootFolder = Environment.SpecialFolder.Desktop
                End If
                '上部に表示する説明テキストを指定する
                folderDlg.Description = "ファイルの出力先フォルダを選択してください"

                'ダイアログを表示する
                If folderDlg.ShowDialog() = DialogResult.OK Then
                    ' Only OK updates the path; cancelling leaves the existing text as it was.
                    ' Focus returns to the path box so its own validation and editing can
                    ' continue.
                    Me.DirectoryNameText.Text = folderDlg.SelectedPath
                    Me.DirectoryNameText.Focus()
                End If
            End Using

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStackTrace.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
