' Event handlers for the production entry form's header fields and its floating cell editors turn
' key presses, drop-down requests and validation into lookups and recalculations. Header handlers
' pick or clear the warehouse, lot number and sell-by date, derive weight from quantity, and
' derive the amount from weight or quantity times unit price. Editor handlers act on the
' spreadsheet cell the editor is over, chosen by its Tag field index and m_curRow. Selections from
' FK02/FK13 search dialogs are stored in m_MeisaiInput_* and written back to the cell through
' CellUpdateFromEditor. Keys that are not handled fall through to FncItiranKeyDown.
Option Explicit On

Imports System.Runtime.InteropServices
Imports FarPoint.Win.Spread
Imports System.Math

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

#Region "定数宣言"
    '*** 画面機能に関する物 ***

#End Region

#Region "構造体宣言"

#End Region

#Region "クラス変数宣言"
    '*** スプレッドシート情報 ***

    '*** 現在選択中の行列 ***

    '*** 現在選択中のFieldName ***

    '*** 他のPGへの起動権限区分 ***

    '*** 選択された制約 ***

    '*** 選択された作業者 ***

    '*** 選択された明細データ ***

    '*** 選択された完成品のデータ ***

    '*** ヘッターの事業所CDセットより来る值 ***

#End Region

#Region "タブインデックス"

#End Region

#Region "画面変数宣言"
#End Region

#Region "フォーム イベント"
#End Region

#Region "コントロール イベント"

#End Region

#Region "編集コントロール イベント"
    '------------------------------------------------------------------------------------------------------------------------
    '       倉庫：KeyDown
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtSoukoRm_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSoukoRm.KeyDown
        ' The warehouse code is kept in txtSoukoRm.Tag and its display name in Text, so every
        ' branch below reads and writes the two together.
        Select Case e.KeyCode
            ' Handled is set at once, so the textbox never edits its own text on these keys.
            ' Clearing goes through the code below or does not happen at all.
            Case Keys.Delete, Keys.Back                     'Delete,BackSpaceキーは倉庫情報を消去
                e.Handled = True
                '倉庫確定前ならOK
                If m_PrdOld.LotUriCnt + m_PrdOld.LotNskCnt + m_PrdOld.LotPrdCnt > 0 Then
                    ' A nonzero sum of the three lot counts on m_PrdOld locks the warehouse, so
                    ' Delete is ignored. For example, counts 0+0+2 give 2, and the jump skips the
                    ' clearing.
                    GoTo EndRtn
                End If

                '消去可能？
                If CType(txtSoukoRm.Tag, String).Trim = "" Then GoTo EndRtn

                '消去
                txtSoukoRm.Tag = ""
                ' Lot number, serial label and sell-by date are cleared along with the warehouse.
                ' Modified is reset so the Validating handlers do not react to this programmatic
                ' change.
                txtSoukoRm.Text = ""
                '-----ロットＮｏ---
                txtLotNo.Text = "" : txtLotNo.Modified = False
                lblLotRenban.Text = ""
                '----- 消費期限
                txtSellByYmd.Text = "" : txtSellByYmd.Modified = False

                'ロットテキストのＢＧカラーは変化なし
                ChangeKosinBtnStateToCanUse()

            ' Space and F4 open a warehouse picker. Which picker opens depends on whether the
            ' finished product is lot-managed.
            Case Keys.Space, Keys.F4
                e.Handled = True
                ' For a lot-managed product, the plain warehouse search is used and is subject to
                ' the same lock on lot counts as Delete.
                If m_Kanseihin.LOT_FL = FKDef.genmLotFl.Lot Then
                    '倉庫確定前ならOK
                    If m_PrdOld.LotUriCnt + m_PrdOld.LotNskCnt + m_PrdOld.LotPrdCnt > 0 Then
                        GoTo EndRtn
                    End If

                    ' The current code is passed as the search's starting value. A return of 0
                    ' means a warehouse was chosen and its data is in FK02.gusrFK02_Souko.
                    Select Case FK02.FK02_Search_Souko(CType(txtSoukoRm.Tag, String), True,
                                                             FK02.FK02Siyokbn.SiyoOn,
                                                             m_Tanto.JIGYOU_CD, -1)
                        Case 0
                            '指定された倉庫を入力する
                            If CType(txtSoukoRm.Tag, String) <> FK02.gusrFK02_Souko.SOUKO_CD Then
                                txtSoukoRm.Tag = FK02.gusrFK02_Souko.SOUKO_CD
                                txtSoukoRm.Text = FK02.gusrFK02_Souko.SOUKO_RM
                                '-----ロットＮｏ---
                                txtLotNo.Text = "" : txtLotNo.Modified = False
                                lblLotRenban.Text = ""
                                'ロットテキストのＢＧカラーは変化なし
                                ChangeKosinBtnStateToCanUse()
                            End If
                    End Select

                Else    'LotNo使わないで確定(Lot未使用商品で数量確定前提)
                    ' For a product without lots, F4 opens the stock box and Space falls to the
                    ' plain warehouse search in the Else branch.
                    If e.KeyCode = Keys.F4 Then
                        Dim dataOld As New FK13.gtypFK13SelData

                        ' The stock box receives the product code, the current warehouse and a
                        ' flag that is True only when ZAIKO_YOUHI is 1. On a return of 0 the
                        ' chosen row's data is read from dataOld.
                        Select Case ShowZaikoBox(txtKanseihinCd.Text,
                                         CType(txtSoukoRm.Tag, String),
                                         m_Kanseihin.ZAIKO_YOUHI = 1,
                                         dataOld)

                            Case 0
                                '指定された倉庫を入力する
                                If CType(txtSoukoRm.Tag, String) <> dataOld.SOUKO_CD Then
                                    txtSoukoRm.Tag = dataOld.SOUKO_CD
                                    txtSoukoRm.Text = dataOld.SOUKO_RM
                                    '----- ロットＮｏ
                                    txtLotNo.Text = "" : txtLotNo.Modified = False
                                    lblLotRenban.Text = ""
                                    '----- 消費期限
                                    txtSellByYmd.Text = "" : txtSellByYmd.Modified = False
                                    'ロットテキストのＢＧカラーは変化なし
                                    ChangeKosinBtnStateToCanUse()
                                End If
                        End Select
                    Else
                        ' This branch runs only while the detail editor txtEditorStr_Cd is
                        ' writable, and it searches starting from txtEditorStr_Nm's text rather
                        ' than the header warehouse.
                        If Not txtEditorStr_Cd.ReadOnly Then
                            Select Case FK02.FK02_Search_Souko(txtEditorStr_Nm.Text, True,
                                                               FK02.FK02Siyokbn.SiyoOn,
                                                               m_Tanto.JIGYOU_CD, -1)
                                Case 0
                                    '指定された倉庫を入力する
                                    If CType(txtSoukoRm.Tag, String) <> FK02.gusrFK02_Souko.SOUKO_CD.Trim Then
                                        txtSoukoRm.Tag = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                        txtSoukoRm.Text = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                        '----- ロットＮｏ
                                        txtLotNo.Text = "" : txtLotNo.Modified = False
                                        lblLotRenban.Text = ""
                                        '----- 消費期限
                                        txtSellByYmd.Text = "" : txtSellByYmd.Modified = False
                                        'ロットテキストのＢＧカラーは変化なし
                                        ChangeKosinBtnStateToCanUse()
                                    End If
                                Case Else
                            End Select
                        End If
                    End If
                End If

            Case Keys.Enter
                e.Handled = True
                ' Enter moves focus like Tab: forward normally, backward with Shift held.
                Call Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
        End Select

' Shared exit for the early-return GoTo jumps.
EndRtn:
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    '       LotNo：KeyDown
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtLotNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLotNo.KeyDown
        Select Case e.KeyCode
            ' Only F4 is consumed. Space is left unhandled, so it types a space into the lot
            ' number.
            Case Keys.F4, Keys.Space
                If e.KeyCode <> Keys.Space Then
                    e.Handled = True
                    If m_Kanseihin.LOT_FL = FKDef.genmLotFl.Lot Then
                        ' The lot stock picker opens only for lot-managed products. Otherwise F4
                        ' does nothing here.
                        ShowLotZaikoBox_for_Hd()
                    End If
                End If

            Case Keys.Enter
                e.Handled = True
                '次のコントロールへ
                Call Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
        End Select
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    '       LotNo：Validating
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtLotNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtLotNo.Validating
        ' The check on Modified keeps refocusing without an edit from changing the serial label.
        If Not txtLotNo.Modified Then GoTo EndRtn

        '連番無のとき、しかもLotNo変化ありの場合、自動採番
        If txtLotNo.Text <> "" Then
            ' A numeric serial label belongs to an existing lot and is kept. Anything else becomes
            ' the "(自動採番)" marker, which shows that a serial will be assigned.
            If Not IsNumeric(lblLotRenban.Text) Then lblLotRenban.Text = "(自動採番)"
        Else
            lblLotRenban.Text = ""
        End If

        ' Resetting Modified makes the next validation without a new edit a no-op.
        txtLotNo.Modified = False
EndRtn:
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    '       数量：Validating
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtSur_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSur.Validating
        ' Weight = quantity × unit weight (TANI_JUR), rounded to 0 decimals by the rounding mode
        ' in m_Target.KNG_HSU_FL. For example, 12 × 2.5 = 30.
        Dim nowData As Decimal

        '入力があった場合、加工は発生する?
        If Not txtSur.Modified Then GoTo EndRtn

        '重量を計算して表示
        nowData = CDec(Com07.COM07_RoundDecimal(txtSur.Value.Value * m_Kanseihin.TANI_JUR, 0,
                                                         CType(m_Target.KNG_HSU_FL, Com07.Com07_RoundKbn), True))
        ' A weight typed into txtJur is overwritten here whenever the quantity is edited.
        txtJur.Value = nowData

        'セットされている入力枠をhide
        Call HideEditor(True)
        ' The editor is hidden before the detail lines are rewritten from the new quantity. The
        ' totals are then recomputed; -1 is passed to RefreshTotal.
        Call ResetSur_AllLine(txtSur.Value.Value)
        RefreshTotal(-1)

        txtSur.Modified = False
EndRtn:
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    '       重量：Validating
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtJur_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtJur.Validating
        '入力があった場合、他に影響する?
        If Not txtJur.Modified Then GoTo EndRtn
        ' A weight change affects totals only when the price basis label is "K", where the amount
        ' is computed from weight.
        If lblGTankaFl.Text = "K" Then
            RefreshTotal(-1)
        End If

        txtJur.Modified = False
EndRtn:
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    '       単價：Validating
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtTanka_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTanka.Validating
        ' With basis "K" the amount is weight × unit price, otherwise quantity × unit price,
        ' rounded to 0 decimals by KNG_HSU_FL. For example, weight 30 × price 120 = 3600 under
        ' "K".
        Dim nowKin As Decimal

        '入力があった場合、加工は発生する?
        If Not txtTanka.Modified Then GoTo EndRtn

        '金額を計算して表示
        If lblGTankaFl.Text = "K" Then
            nowKin = CDec(Com07.COM07_RoundDecimal(txtJur.Value.Value * txtTanka.Value.Value, 0,
                                                            CType(m_Target.KNG_HSU_FL, Com07.Com07_RoundKbn), True))
        Else
            nowKin = CDec(Com07.COM07_RoundDecimal(txtSur.Value.Value * txtTanka.Value.Value, 0,
                                                            CType(m_Target.KNG_HSU_FL, Com07.Com07_RoundKbn), True))
        End If
        ' The result goes only to KinLabel here. Editing the price alone does not call
        ' RefreshTotal.
        Call SetNumericLabelText(KinLabel, nowKin)

        txtTanka.Modified = False
EndRtn:
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    '       メーカーCd,取引先名 の F4 KeyDown起動
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtEditor_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) _
                Handles txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening
        ' A synthetic F4 event is built so the drop-down button runs the same code path as
        ' pressing F4.
        Dim e_dummy As New KeyEventArgs(Keys.F4)

        '標準のドロップダウン動作の抑止
        e.Cancel = True
        ' Dispatch is by control name because one handler serves three editors.
        Select Case CType(sender, Control).Name
            Case txtEditorStr_Cd.Name
                Call txtEditorStr_Cd_KeyDown(sender, e_dummy)
            Case txtEditorStr_Nm.Name
                Call txtEditorStr_Nm_KeyDown(sender, e_dummy)
            Case txtEditorNum.Name
                Call txtEditorNum_KeyDown(sender, e_dummy)
        End Select

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    '       メーカーCd,取引先名 のGotFocus
    '       日付 の GotFocus
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) _
                Handles txtEditorStr_Cd.GotFocus, cboEditor_Tani.GotFocus, cboEditor_Hinsyu.GotFocus, cboEditor_Denku.GotFocus, txtEditorYmd.GotFocus, txtEditorNum.GotFocus, txtEditorStr_Nm.GotFocus, cboEditor_Bikou.GotFocus

        '関連付けられているセルの行列番号より説明文情報を取得
        Call ShowSetumei("", m_curRow, m_curCol)

        '開始年の部分を選択状態にする
        If TypeName(sender) = "Ctl_GcColorDate" Then
            ' Only the date editor gets a selection. Two characters from index 4 are selected when
            ' a value exists, so typing replaces them.
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    '       日付,コンボ,備考＆入数 のKeyDown一覧表起動(個別指定による非表示分は対象外)
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles cboEditor_Tani.KeyDown, cboEditor_Hinsyu.KeyDown, cboEditor_Denku.KeyDown, txtEditorYmd.KeyDown, cboEditor_Bikou.KeyDown
        Dim cmbKahen As Boolean

        ' While a combo list is open, the keys belong to the list and are not passed to list
        ' navigation.
        cmbKahen = CtlDef.GetCustomControlIsDroppedDown(sender)     'ドロップダウン状態ならば、そのキー操作を優先するため一覧表情報は更新しない

        If Not cmbKahen Then
            ' A key already consumed by an earlier handler is not passed on a second time.
            If Not e.Handled Then
                Call FncItiranKeyDown(sender, e)
            End If
        End If
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    '       品番のダブルクリックで商品マスタ保守を起動する
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtEditorStr_Cd_DoubleClick(sender As Object, e As EventArgs) Handles txtEditorStr_Cd.DoubleClick
        Dim nowFld As Integer

        ' The Tag holds the spreadsheet field index the editor is serving. 2 is the item code
        ' field, and only that field reacts to a double-click.
        nowFld = CInt(txtEditorStr_Cd.Tag)
        Select Case nowFld
            Case 2  '品番
                If txtEditorStr_Cd.Text.Trim <> "" Then
                    If FK01.FK01_Kengen_CanUse(_itemMasterPermissionKind) Then  '商品マスタ保守：起動可能?
                        ' The maintenance program is launched without waiting, and the trimmed
                        ' item code is passed to it.
                        Call KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                    End If
                End If
        End Select
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    '       文字列系のKeyDown一覧表起動(個別指定による非表示分は対象外)
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtEditorStr_Cd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorStr_Cd.KeyDown
        Dim retCD As Integer
        Dim errMsg As String = ""
        Dim hinOld As String
        Dim nowRow As Integer
        Dim editFl As Boolean = False


        ' The text is captured before any change so the search dialog can be told the item that
        ' was there when the key arrived.
        hinOld = txtEditorStr_Cd.Text

        Try
            ' This rounds the current row down to the first row of its multi-row record block. For
            ' example, with DanSuu 2 and m_curRow 7, 7 - (7 Mod 2) = 6.
            nowRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)   '現在の段頭行番号を算出
            With m_SpdInfo.Fld(CInt(txtEditorStr_Cd.Tag))
                ' The field's Dan offset and Retu column locate its cell within the block. editFl
                ' records whether that cell may be edited.
                editFl = SpdComm.GetCellState_Editable(spd1_Main, nowRow + .Dan, .Retu)    '現在のセルが編集可能か否か
            End With

            Select Case e.KeyCode
                Case Keys.F3    '商品マスタ保守起動
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 2  '品番
                            If txtEditorStr_Cd.Text.Trim <> "" Then
                                If FK01.FK01_Kengen_CanUse(_itemMasterPermissionKind) Then  '商品マスタ保守：起動可能?
                                    e.Handled = True
                                    Call KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                                End If
                            End If
                    End Select

                ' F4 and Space open a picker for the current field. A full-width space arrives
                ' here too, through KeyPress.
                Case Keys.F4, Keys.Space 'F4キーが入力された時、まず子画面を表示する
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 2  '品番
                            If Not txtEditorStr_Cd.ReadOnly Then
                                e.Handled = True
                                'WinFormを起動(明細の品番は検索から外す意図)
                                FK02.gusrFK02_HinCdTop = hinOld
                                ' True requests the dialog search. The trailing numeric arguments
                                ' are passed through unchanged.
                                retCD = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True,
                                                                   FK02.FK02Siyokbn.SiyoOn, "", "",
                                                                   m_sKnskInitJigyouCd, 0, 3, 7, "", 0, 0, 0, 0)
                                Select Case retCD
                                    Case 0
                                        '検索OK(選択された) 変更すべき情報がある場合は
                                        'gusrFK02_Hin の内容を見て情報を使用する
                                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                        ' Modified is set to True only for the duration of
                                        ' CellUpdateFromEditor, so the new code is written to the
                                        ' cell. It is then cleared so Enter does not search again.
                                        txtEditorStr_Cd.Text = FK02.gusrFK02_Hin.HIN_CD : txtEditorStr_Cd.Modified = True
                                        Call CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Cd.Modified = False
                                End Select
                            End If

                        Case 5  '倉庫
                            ' Field 25 in the same record block decides the picker. A value of 1
                            ' gives the plain warehouse search, and any other value gives the
                            ' stock box.
                            Select Case SpdComm.GetCellValue_Integer(spd1_Main, nowRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu)
                                Case 1      '在庫区分非対象
                                    If Not txtEditorStr_Cd.ReadOnly Then
                                        e.Handled = True
                                        retCD = FK02.FK02_Search_Souko(txtEditorStr_Cd.Text, True,
                                                                             FK02.FK02Siyokbn.SiyoOn, m_Tanto.JIGYOU_CD, -1)
                                        Select Case retCD
                                            Case 0
                                                '検索OK(選択された) 変更すべき情報がある場合は
                                                'gusrFK02_Souko の内容を見て情報を使用する
                                                With m_MeisaiInput_Souko
                                                    ' The stored warehouse record is reset before its
                                                    ' three fields are filled, so no data from an
                                                    ' earlier choice remains.
                                                    .Initialize()
                                                    .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                                    .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                                    .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                                                End With
                                                txtEditorStr_Cd.Text = FK02.gusrFK02_Souko.SOUKO_CD : txtEditorStr_Cd.Modified = True
                                                Call CellUpdateFromEditor(Nothing)
                                                txtEditorStr_Cd.Modified = False
                                        End Select
                                    End If
                                Case Else   '在庫区分対象
                                    ' For stock-tracked rows, F4 opens the stock box for this row.
                                    ' Space uses the plain warehouse search in the Else branch.
                                    If e.KeyCode = Keys.F4 Then
                                        Dim dataOld As New FK13.gtypFK13SelData
                                        e.Handled = True
                                        retCD = ShowZaikoBox(nowRow, editFl, dataOld)
                                        ' The box is shown even for a cell that cannot be edited,
                                        ' but its choice is applied only when the cell is editable
                                        ' and the return is 0.
                                        If editFl AndAlso retCD = 0 Then
                                            m_MeisaiInput_Souko = dataOld
                                            txtEditorStr_Cd.Text = m_MeisaiInput_Souko.SOUKO_CD : txtEditorStr_Cd.Modified = True
                                            Call CellUpdateFromEditor(Nothing)
                                            txtEditorStr_Cd.Modified = False
                                        End If
                                    Else
                                        If Not txtEditorStr_Cd.ReadOnly Then
                                            retCD = FK02.FK02_Search_Souko(txtEditorStr_Cd.Text, True,
                                                                                 FK02.FK02Siyokbn.SiyoOn, m_Tanto.JIGYOU_CD, -1)
                                            Select Case retCD
                                                Case 0
                                                    '検索OK(選択された) 変更すべき情報がある場合は
                                                    'gusrFK02_Souko の内容を見て情報を使用する
                                                    With m_MeisaiInput_Souko
                                                        .Initialize()
                                                        .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                                        .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                                        .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                                                    End With
                                                    txtEditorStr_Cd.Text = FK02.gusrFK02_Souko.SOUKO_CD : txtEditorStr_Cd.Modified = True
                                                    Call CellUpdateFromEditor(Nothing)
                                                    txtEditorStr_Cd.Modified = False
                                            End Select
                                        End If
                                    End If
                            End Select

                        ' The lot picker is opened with True as its last argument, and a chosen
                        ' lot is stored only for an editable cell with a return of 0.
                        Case 7  '在庫LOT
                            Dim dataOld As New FK13Lot.gtypFK13SelLot
                            e.Handled = True
                            retCD = ShowLotZaikoBox_for_Bd(nowRow, editFl, dataOld, True)
                            If editFl AndAlso retCD = 0 Then
                                m_MeisaiInput_LotNo = dataOld
                                txtEditorStr_Cd.Text = m_MeisaiInput_LotNo.LOT_NO.Trim : txtEditorStr_Cd.Modified = True
                                Call CellUpdateFromEditor(Nothing)
                                txtEditorStr_Cd.Modified = False
                            End If
                    End Select

                Case Keys.Back, Keys.Delete     'BackSpaceキー,Deleteが押下されたときは値を削除する
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 7  '在庫LOT
                            ' Delete and Backspace are consumed even on a read-only cell, so they
                            ' never edit the lot text directly. An editable cell is cleared and
                            ' the cleared value is written back.
                            e.Handled = True
                            If editFl Then
                                m_MeisaiInput_LotNo.Initialize()
                                txtEditorStr_Cd.Text = "" : txtEditorStr_Cd.Modified = True
                                Call CellUpdateFromEditor(Nothing)
                                txtEditorStr_Cd.Modified = False
                            End If
                    End Select
                ' Enter checks a typed code against the master before moving on, and only when the
                ' editor is writable.
                Case Keys.Enter     'Enterキーが入力された時、入力されている文字列が変更されているか調べる
                    If Not txtEditorStr_Cd.ReadOnly Then
                        Select Case CInt(txtEditorStr_Cd.Tag)
                            Case 2  '品番
                                If txtEditorStr_Cd.Modified Then
                                    If txtEditorStr_Cd.Text <> "" Then
                                        ' False requests a search without the dialog for the typed
                                        ' code. Success writes the stored form of the code, and
                                        ' failure empties the text and the stored item.
                                        retCD = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, False,
                                                                           FK02.FK02Siyokbn.SiyoOn, "", "",
                                                                           "", 0, 3, 0, "", 0, 0, 0, 0)
                                        Select Case retCD
                                            Case 0
                                                '検索OKだった場合、DBから取得した正しい型を反映しておく
                                                m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                                txtEditorStr_Cd.Text = FK02.gusrFK02_Hin.HIN_CD : txtEditorStr_Cd.Modified = True
                                                Call CellUpdateFromEditor(Nothing)
                                                txtEditorStr_Cd.Modified = False
                                            Case Else
                                                'NGの場合テキストをクリアする
                                                txtEditorStr_Cd.Text = ""
                                                m_MeisaiInput_Hin.Initialize()
                                        End Select
                                    End If
                                End If

                                ' An empty code, whether typed or just cleared by a failed lookup,
                                ' opens the item dialog, so Enter never leaves the field blank
                                ' without offering a choice.
                                If txtEditorStr_Cd.Text = "" Then
                                    e.Handled = True
                                    'WinFormを起動(明細の品番は検索から外す意図)
                                    FK02.gusrFK02_HinCdTop = hinOld
                                    retCD = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", "",
                                                                       m_sKnskInitJigyouCd, 0, 3, 7, "", 0, 0, 0, 0)
                                    Select Case retCD
                                        Case 0
                                            '検索OK(選択された) 変更すべき情報がある場合は
                                            'gusrFK02_Hin の内容を見て情報を使用する
                                            m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                            txtEditorStr_Cd.Text = FK02.gusrFK02_Hin.HIN_CD : txtEditorStr_Cd.Modified = True
                                            Call CellUpdateFromEditor(Nothing)
                                            txtEditorStr_Cd.Modified = False
                                    End Select
                                End If

                            Case 5  '倉庫
                                If txtEditorStr_Cd.Modified Then
                                    If txtEditorStr_Cd.Text <> "" Then
                                        ' Unlike F4, this lookup passes an empty office code. On
                                        ' failure the typed text and the stored warehouse are left
                                        ' as they were.
                                        retCD = FK02.FK02_Search_Souko(txtEditorStr_Cd.Text.Trim, False,
                                                                             FK02.FK02Siyokbn.SiyoOn, "", -1)
                                        Select Case retCD
                                            Case 0
                                                With m_MeisaiInput_Souko
                                                    .Initialize()
                                                    .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                                    .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                                    .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                                                End With
                                                txtEditorStr_Cd.Text = FK02.gusrFK02_Souko.SOUKO_CD : txtEditorStr_Cd.Modified = True
                                                Call CellUpdateFromEditor(Nothing)
                                                txtEditorStr_Cd.Modified = False
                                        End Select
                                    End If
                                End If
                        End Select
                    End If
            End Select

            ' Keys not consumed above, including Enter after a successful lookup, go on to list
            ' navigation.
            If Not e.Handled Then
                Call FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message shows the exception text followed by this
            ' class and method name.
            With New StackTrace().GetFrame(0)
                errMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod().ReflectedType.ToString & vbCrLf &
                         .GetMethod().Name
            End With

        Finally
            ' The message is shown in Finally, outside the Catch, and only when an exception set
            ' errMsg.
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    '       全角スペースだった時、半角スペース(F4と同じ扱い)にする
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub txtEditorStr_Cd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEditorStr_Cd.KeyPress
        '全角スペースが入力されたら、半角スペースにする
        If e.KeyChar = "　" Then
            ' The full-width space is discarded, and a Space KeyDown is replayed so it opens the
            ' same picker as the half-width key.
            e.Handled = True
            Dim e2 As KeyEventArgs = New KeyEventArgs(Keys.Space)
            Call txtEditorStr_Cd_KeyDown(sender:=sender, e:=e2)
        End If
    End Sub


#End Region

#Region "コントロール メソッド"
#End Region

#Region "ユーザー定義関数"

#End Region

End Class
