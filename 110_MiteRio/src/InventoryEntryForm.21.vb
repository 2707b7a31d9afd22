' Validates the inventory movement slip on the form before it is saved and reports the first
' problem through ByRef outputs: a control to focus, a spread row and column, and a message. It
' checks the header first: a duplicate slip number when a new slip uses input numbering, date
' ranges for edited or deleted slips, the slip, out and in dates, the in-transit warehouse and the
' person in charge. It then walks every detail in m_NskNew.Bd for required codes, lot rules, stock
' availability and the signs of weight, quantity, unit price and amount. It ends with line-count
' limits. Some findings are warnings that show a Yes/No dialog and let the user continue.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread

Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region "メンバー宣言 エラーチェック関連"
    '--------------------------------------------------------------------------------
    '   エラーチェック
    '       戻り値       0   : 正常
    '                   -255 : 復帰不能なエラー（処理を直ちに中止 → ComErrExitへ）
    '                     -1 : エラーあり
    '       PO_FocusCtl  エラーの場合にフォーカスをセットするコントロール名
    '       PO_ErrRow    エラーの場合のエラー行インデックス（クリアしたい場合は-1を返す）
    '       PO_ErrCol    エラーの場合のエラー列インデックス（クリアしたい場合は-1を返す）
    '       PO_ErrMsg    エラーの場合のエラーメッセージ
    '--------------------------------------------------------------------------------
#End Region

    ''' <summary>
    ''' 入力モード ＞ エラーチェック
    ''' </summary>
    Private Function ValidateSlip( _
                            ByRef PO_FocusCtl As Control, _
                            ByRef PO_ErrRow As Integer, _
                            ByRef PO_ErrCol As Integer, _
                            ByRef PO_ErrMsg As String _
                            ) As Integer

        Dim lngRtn As Integer
        ' Filled by GetDenpyoLst during the duplicate slip number check; only the call's return
        ' code is used here.
        Dim lstDenpyo As New List(Of StockMovementSlips.MovementHeader)

        Dim i As Integer
        Dim lngRow As Integer
        ' Index of the detail's slip division in m_Denku; a negative value skips that row's sign
        ' checks further down.
        Dim lngDenkuIdx As Integer
        ' These four flags hold whether the row's weight, quantity, unit price and amount cells
        ' are editable; the sign checks below only judge editable cells.
        Dim blnJuryoEditable As Boolean
        Dim blnSuryoEditable As Boolean
        Dim blnTankaEditable As Boolean
        Dim blnKingakuEditable As Boolean
        ' Set by any failed sign check on the current row, and reset to False at the start of each
        ' row's sign checks.
        Dim errFlg As Boolean
        ' Sign symbols shown in the sign warning dialog. They are declared outside the loop, so a
        ' symbol not reassigned for a row keeps the last row's value.
        Dim stSurFugo As String = ""
        Dim stTanFugo As String = ""
        Dim stKngFugo As String = ""

        Try

            ' Preset to -255 so that every Exit Function taken before the final success assignment
            ' returns -255. Each failure path in this method returns -255, not the -1 described in
            ' the region header.
            ValidateSlip = -255   'エラーあり

            '初期化
            PO_FocusCtl = Nothing       'エラーの場合にフォーカスをセットするコントロール名
            ' A row or column of -1 tells the caller there is no spread cell to mark; these stay
            ' -1 for header errors, which set PO_FocusCtl instead.
            PO_ErrRow = -1              'エラーの場合のエラー行インデックス（クリアしたい場合は-1を返す）
            PO_ErrCol = -1              'エラーの場合のエラー列インデックス（クリアしたい場合は-1を返す）
            PO_ErrMsg = ""              'エラーの場合のエラーメッセージ

            '入力範囲項目値取得
            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            'チェック用 配列再作成
            ReDim m_ZaikoChecked(0)
            ' Both stock-check arrays are recreated with a single element on each validation run,
            ' before any stock check below is called.
            ReDim m_ZaikoChecked_Lot(0)

            'エラーチェック
            If (m_Mode = MyMode.AddEntry) AndAlso (m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku) Then

                '採番法が入力方式の場合 重複チェック
                If txtDenNo.Text = "" Then
                    ' Only runs in add mode when the numbering method is input, because only then
                    ' does the user type the slip number.
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    Exit Function
                End If

                '重複チェック：向こうではADD前に直接チェックを行う…
                With _voucherManager.m_Joken
                    ' The search range is narrowed to the one typed number by setting both the
                    ' From and To bounds to it.
                    .Initialize()          '初期化
                    .DenNo_Fr = txtDenNo.Text
                    .DenNo_To = txtDenNo.Text
                End With
                ' The True argument is passed through to GetDenpyoLst. Any error text it produces
                ' lands directly in PO_ErrMsg.
                lngRtn = _voucherManager.GetDenpyoLst(lstDenpyo, PO_ErrMsg, True)

                ' A return of 15 goes on without a prompt. A return of 0 means a slip with this
                ' number was found. Any other code ends validation with whatever message
                ' GetDenpyoLst set.
                If lngRtn = 15 Then

                ElseIf lngRtn = 0 Then    '該当あり

                    ' The default button is No (Button2), so pressing Enter by accident does not
                    ' register a duplicate number. Yes lets the checks continue.
                    If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf & _
                                        "この伝票Noで新規伝票の登録を続行しますか？", _
                                        C_GAMEN_NAME, _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button2 _
                                        ) = DialogResult.Yes Then
                    Else
                        ' Declining leaves PO_ErrMsg empty, so the caller only moves focus back to
                        ' the slip number and returns -255.
                        PO_FocusCtl = txtDenNo
                        Exit Function
                    End If

                Else
                    ' Any unexpected return code from GetDenpyoLst stops validation here with the
                    ' message it produced.
                    Exit Function
                End If

            End If

            ' In edit and delete modes the stored slip date (m_NskOld.DEN_YMD) must itself lie
            ' inside the allowed input range. This blocks changes to slips outside that range,
            ' even if the new date on screen is valid.
            If (m_Mode = MyMode.EditEntry OrElse m_Mode = MyMode.DeleteEntry) Then
                '*****************************
                '伝票日付（出庫日付・入庫日付）
                '*****************************
                '･変更前の入力可能年月日自以前のデータは更新不可
                If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > m_NskOld.DEN_YMD Then
                    ' The dates are compared as text, so the check relies on both values using the
                    ' same character format. A blank limit skips that side of the check.
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "変更前データの" & "伝票日付" & "が入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、変更・削除できません"
                    ' Return -255 gives the same result as the Exit Function paths, because the
                    ' return value is already preset to -255.
                    Return -255   'エラーあり
                End If
                '･変更前の入力可能年月日至以降のデータは更新不可
                If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso m_NskOld.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "変更前データの" & "伝票日付" & "が入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、変更・削除できません"
                    Return -255   'エラーあり
                End If
            End If

            'ｴﾗｰﾁｪｯｸ
            If (txtDenYmd.Value.HasValue = False) Then
                '伝票日付が未入力です。
                PO_FocusCtl = txtDenYmd
                ' An empty slip date is caught before the range checks, because those compare the
                ' date's Text against the limits.
                PO_ErrMsg = "伝票日付を入力して下さい。"
                Exit Function
            End If
            '日付範囲チェック
            '自年月日<=伝票日付
            If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > txtDenYmd.Text Then
                ' The same blank-limit rule applies here: with no lower limit set, any slip date
                ' passes this side.
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "伝票日付には、" & "入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                Exit Function
            End If
            '至年月日>=伝票日付
            If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso txtDenYmd.Text > FK01.gunyINP_MAX_YMD Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "伝票日付には、" & "入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                Exit Function
            End If
            ' cboSyoriKbn index 1 is the only processing type that skips the out date. Every other
            ' index requires an out date inside the input range.
            If cboSyoriKbn.SelectedIndex <> 1 Then
                '出庫日付未入力
                If txtOutYmd.Value.HasValue = False Then
                    PO_FocusCtl = txtOutYmd
                    PO_ErrMsg = "出庫日を入力して下さい。"
                    Exit Function
                End If

                '日付範囲チェック
                '自年月日<=出庫日付
                If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > txtOutYmd.Text Then
                    PO_FocusCtl = txtOutYmd
                    PO_ErrMsg = "出庫日には、" & "入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Function
                End If
                '至年月日>=出庫日付
                If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso txtOutYmd.Text > FK01.gunyINP_MAX_YMD Then
                    PO_FocusCtl = txtOutYmd
                    PO_ErrMsg = "出庫日には、" & "入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Function
                End If
            End If
            ' An in date is required only for index 1 and index 3. For index 3, the branch below
            ' also ties it to the out date.
            If cboSyoriKbn.SelectedIndex = 1 Or _
                                     cboSyoriKbn.SelectedIndex = 3 Then
                '入庫日付未入力
                If txtInYmd.Value.HasValue = False Then
                    PO_FocusCtl = txtInYmd
                    PO_ErrMsg = "入庫日を入力して下さい。"
                    Exit Function
                End If
                '日付範囲チェック
                '自年月日<=入庫日付
                If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > txtInYmd.Text Then
                    PO_FocusCtl = txtInYmd
                    PO_ErrMsg = "入庫日には、" & "入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Function
                End If
                '至年月日>=入庫日付
                If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso txtInYmd.Text > FK01.gunyINP_MAX_YMD Then
                    PO_FocusCtl = txtInYmd
                    PO_ErrMsg = "入庫日には、" & "入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Function
                End If
            End If
            ' For index 3, both dates are required. The in date may not be earlier than the out
            ' date, again compared as text.
            If cboSyoriKbn.SelectedIndex = 3 Then
                '出庫日付・入庫日付チェック（倉庫間移動の場合は出庫日付<=入庫日付
                If txtOutYmd.Text > txtInYmd.Text Then
                    PO_FocusCtl = txtInYmd
                    PO_ErrMsg = "倉庫間移動の場合、入庫日には出庫日以降の日付のみ入力可能です。"
                    Exit Function
                End If
                '出庫日付、入庫日付が異なる場合に移動中倉庫が入力されているかをチェックする
                If txtOutYmd.Text <> txtInYmd.Text AndAlso txtIdoSoukoCd.Text.Trim = "" Then
                    ' When the out and in dates differ, the goods spend time between warehouses,
                    ' so an in-transit warehouse code is required.
                    PO_FocusCtl = txtIdoSoukoCd
                    PO_ErrMsg = "出庫日と入庫日が異なる場合は移動中倉庫を入力して下さい。"
                    Return -255
                End If
                '移動中倉庫が出庫先や入庫元と同じではないかをチェックする
                If txtIdoSoukoCd.Text.Trim = txtSyuSoukoCd.Text.Trim OrElse txtIdoSoukoCd.Text.Trim = txtNyuSoukoCd.Text.Trim Then
                    ' This compares trimmed codes, so the in-transit warehouse may not match
                    ' either the outgoing or the incoming warehouse on the header.
                    PO_FocusCtl = txtIdoSoukoCd
                    PO_ErrMsg = "移動中倉庫を出庫先や入庫元と同じ倉庫にすることはできません。"
                    Return -255
                End If
            End If
            '担当者（未入力エラー）
            If Trim(txtTanCd.Text) = "" Then
                ' The person in charge is the last header field checked; the detail checks start
                ' after this.
                PO_FocusCtl = txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                Exit Function
            End If
            '伝区以降の必須チェックを行う
            '在庫登録を行うかをチェックする
            '入出庫・重量・数量・金額を金額系項目のデータ型別チェックを行う
            For i = 0 To m_NskNew.Bd.Count - 1

                ' Each detail occupies m_SpdInfo.DanSuu spread rows, and a field's cell is lngRow
                ' plus its Fld(n).Dan offset. For example, with DanSuu 2, detail i = 3 and
                ' Fld(2).Dan = 1, the product code cell is on spread row 7.
                lngRow = i * m_SpdInfo.DanSuu

                '削除チェックが入っている場合はチェックを行わない
                If m_NskNew.Bd(i).DelChk = True Then
                    '何もしない
                Else
                    ' Details marked for deletion skip every check. Others first look up their
                    ' slip division and read the editability of fields 15, 14, 17 and 18 from the
                    ' spread.
                    lngDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, m_NskNew.Bd(i).DENKU_CD)
                    ' Editability is read from the live spread cells, not from the data, so a cell
                    ' that is locked for this row is never sign-checked.
                    blnJuryoEditable = SpdComm.GetCellState_Editable(spd1_Main, lngRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu)
                    blnSuryoEditable = SpdComm.GetCellState_Editable(spd1_Main, lngRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu)
                    blnTankaEditable = SpdComm.GetCellState_Editable(spd1_Main, lngRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu)
                    blnKingakuEditable = SpdComm.GetCellState_Editable(spd1_Main, lngRow + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu)

                    '関連項目未入力
                    '伝票区分が入っている場合
                    Select Case Trim(m_NskNew.Bd(i).DENKU_CD)
                        ' Slip divisions 710 to 713 require a product code; with processing type
                        ' index 4 they also require a per-row warehouse code.
                        Case "711", "712", "710", "713"
                            '品名コードが入力されていない
                            If Trim(m_NskNew.Bd(i).HIN_CD) = "" Then
                                PO_ErrRow = lngRow + m_SpdInfo.Fld(2).Dan
                                PO_ErrCol = m_SpdInfo.Fld(2).Retu
                                PO_ErrMsg = "商品コードを入力して下さい。"
                                Exit Function
                            End If
                            ' Index 4 is the type in which each detail carries its own warehouse
                            ' in SOUKO_CD, instead of the header's incoming and outgoing
                            ' warehouses.
                            If cboSyoriKbn.SelectedIndex = 4 AndAlso Trim(m_NskNew.Bd(i).SOUKO_CD) = "" Then
                                PO_ErrRow = lngRow + m_SpdInfo.Fld(5).Dan
                                PO_ErrCol = m_SpdInfo.Fld(5).Retu
                                PO_ErrMsg = "倉庫コードを入力して下さい。"
                                Exit Function
                            End If
                    End Select

                    'LOT必須チェック
                    Select Case m_NskNew.Bd(i).DENKU_CD.Trim
                        ' Lot-managed products under divisions 710, 711 and 712 must carry a lot
                        ' number. A blank one is a hard error on field 7.
                        Case "710", "711", "712"
                            If m_NskNew.Bd(i).Hin_LOT_FL = FKDef.genmLotFl.Lot Then
                                If m_NskNew.Bd(i).LOT_NO.Trim = "" Then
                                    'LOT='0'以外の場合必須チェック
                                    PO_ErrRow = lngRow + m_SpdInfo.Fld(7).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(7).Retu
                                    PO_ErrMsg = "LOTNoを入力して下さい。"
                                    Return -255
                                End If
                                Select Case m_NskNew.Bd(i).DENKU_CD.Trim
                                    Case "710", "712"
                                        ' For divisions 710 and 712, an out date earlier than the
                                        ' lot's in date is only a warning. It is compared as text
                                        ' against LOT_IN_YMD.
                                        If txtOutYmd.Text < m_NskNew.Bd(i).LOT_IN_YMD Then
                                            'LOT入庫日付より出庫日付が小さい場合
                                            'エラーは出さず警告メッセージを出力
                                            PO_ErrRow = lngRow + m_SpdInfo.Fld(7).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(7).Retu
                                            ' The form is enabled and the spread editor is opened
                                            ' on the lot cell so the user can see the row while
                                            ' the dialog is up. The form is disabled again once
                                            ' the dialog closes.
                                            Me.Enabled = True
                                            HideEditor(False)
                                            MainSpread.Focus()
                                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                            lngRtn = MessageBox.Show("指定されているロットの入庫日が出庫日より後の日付になっています。" & vbCrLf & vbCrLf & _
                                                        "このまま続行してもよろしいですか？", _
                                                        C_GAMEN_NAME, _
                                                        MessageBoxButtons.YesNo, _
                                                        MessageBoxIcon.Question, _
                                                        MessageBoxDefaultButton.Button2 _
                                                        )
                                            Me.Enabled = False
                                            PO_ErrMsg = ""
                                            ' Yes clears the cell position and goes on to the next
                                            ' checks. No leaves the row and column set with an
                                            ' empty message, so the caller only moves to the cell.
                                            If lngRtn = DialogResult.Yes Then
                                                PO_ErrRow = -1                      'エラーの場合のエラー行インデックス（クリアしたい場合は-1を返す）
                                                PO_ErrCol = -1                      'エラーの場合のエラー列インデックス（クリアしたい場合は-1を返す）
                                            Else
                                                Exit Function
                                            End If
                                        End If
                                End Select
                            End If
                    End Select

                    '品名コードが入力されている場合
                    If Trim(m_NskNew.Bd(i).HIN_CD) <> "" AndAlso Trim(m_NskNew.Bd(i).DENKU_CD) <> "713" Then
                        '在庫処理区分チェック
                        If m_NskNew.Bd(i).Hin_ZAIKO_YOUHI <> FKDef.genmZaikoYouhi.Need Then
                            PO_ErrRow = lngRow + m_SpdInfo.Fld(2).Dan
                            PO_ErrCol = m_SpdInfo.Fld(2).Retu
                            PO_ErrMsg = "この商品は在庫管理不要の商品です。"
                            Exit Function
                        End If
                        ' The stock checks run only for products that have a code, are not
                        ' division 713, and are stock-managed. A gunyCHECK_ZAIKO of 0 turns the
                        ' stock checks off.
                        If FK01.gunyCHECK_ZAIKO <> 0 Then

                            '入出庫倉庫が入力されている場合(継続行以外)
                            If Trim(m_NyuSouko.SOUKO_CD) <> "" Or (cboSyoriKbn.SelectedIndex = 4 AndAlso m_NskNew.Bd(i).DENKU_CD = "711") Then

                                '処理区分が倉庫間移動でない場合
                                If cboSyoriKbn.SelectedIndex <> 4 Then
                                    ' Incoming side (last argument 0). Normally this uses the
                                    ' header's incoming warehouse. Under index 4 it applies only
                                    ' to division 711 rows and uses the row's own warehouse. Lot
                                    ' products are checked by LOT_RENBAN through ZaikoCheckLot.
                                    If m_NskNew.Bd(i).Hin_LOT_FL = FKDef.genmLotFl.Lot Then
                                        lngRtn = ZaikoCheckLot(m_NyuSouko.SOUKO_CD, m_NyuSouko.SOUKO_RM, m_NskNew.Bd(i).HIN_CD, m_NskNew.Bd(i).LOT_RENBAN, PO_ErrMsg, 0)
                                    Else
                                        lngRtn = ZaikoCheck(m_NyuSouko.SOUKO_CD, m_NyuSouko.SOUKO_RM, m_NskNew.Bd(i).HIN_CD, PO_ErrMsg, 0)
                                    End If
                                Else
                                    '倉庫間移動だった場合
                                    If m_NskNew.Bd(i).Hin_LOT_FL = FKDef.genmLotFl.Lot Then
                                        lngRtn = ZaikoCheckLot(m_NskNew.Bd(i).SOUKO_CD, m_NskNew.Bd(i).SOUKO_RM, m_NskNew.Bd(i).HIN_CD, m_NskNew.Bd(i).LOT_RENBAN, PO_ErrMsg, 0)
                                    Else
                                        lngRtn = ZaikoCheck(m_NskNew.Bd(i).SOUKO_CD, m_NskNew.Bd(i).SOUKO_RM, m_NskNew.Bd(i).HIN_CD, PO_ErrMsg, 0)
                                    End If
                                End If
                                ' A result of 0 passes. 100 and 200 become a Yes/No warning only
                                ' when gunyCHECK_ZAIKO is set to Warning, and are a hard error
                                ' otherwise. Any other code is a hard error with the message from
                                ' the check function.
                                Select Case lngRtn
                                    Case 0   '正常
                                    ' When the user answers Yes, the position is cleared and
                                    ' control falls through to the outgoing check for the same
                                    ' row.
                                    Case 100, 200
                                        If FK01.gunyCHECK_ZAIKO = FKDef.genmCheck3Type.Warning Then
                                            PO_ErrRow = lngRow + m_SpdInfo.Fld(2).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(2).Retu
                                            Me.Enabled = True
                                            HideEditor(False)
                                            MainSpread.Focus()
                                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                            lngRtn = MessageBox.Show(PO_ErrMsg & vbCrLf & vbCrLf & _
                                                        "このまま続行してもよろしいですか？", _
                                                        C_GAMEN_NAME, _
                                                        MessageBoxButtons.YesNo, _
                                                        MessageBoxIcon.Question, _
                                                        MessageBoxDefaultButton.Button2 _
                                                        )
                                            Me.Enabled = False
                                            PO_ErrMsg = ""
                                            If lngRtn = DialogResult.Yes Then
                                                PO_ErrRow = -1                      'エラーの場合のエラー行インデックス（クリアしたい場合は-1を返す）
                                                PO_ErrCol = -1                      'エラーの場合のエラー列インデックス（クリアしたい場合は-1を返す）
                                            Else
                                                PO_ErrRow = lngRow + m_SpdInfo.Fld(2).Dan
                                                PO_ErrCol = m_SpdInfo.Fld(2).Retu
                                                Exit Function
                                            End If
                                        Else
                                            PO_ErrRow = lngRow + m_SpdInfo.Fld(2).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(2).Retu
                                            Exit Function
                                        End If
                                    ' Hard stock errors point at the product code cell and keep
                                    ' the message the check function wrote into PO_ErrMsg.
                                    Case Else   'エラーあり
                                        PO_ErrRow = lngRow + m_SpdInfo.Fld(2).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(2).Retu
                                        Exit Function
                                End Select
                            End If
                            '出庫の場合(継続行以外)
                            If Trim(m_SyuSouko.SOUKO_CD) <> "" Or (cboSyoriKbn.SelectedIndex = 4 AndAlso m_NskNew.Bd(i).DENKU_CD = "712") Then

                                '処理区分が倉庫間移動でない場合
                                If cboSyoriKbn.SelectedIndex <> 4 Then
                                    ' Outgoing side (last argument 1). This mirrors the incoming
                                    ' check: the header's outgoing warehouse, or under index 4
                                    ' only division 712 rows with their own warehouse.
                                    If m_NskNew.Bd(i).Hin_LOT_FL = FKDef.genmLotFl.Lot Then
                                        lngRtn = ZaikoCheckLot(m_SyuSouko.SOUKO_CD, m_SyuSouko.SOUKO_RM, m_NskNew.Bd(i).HIN_CD, m_NskNew.Bd(i).LOT_RENBAN, PO_ErrMsg, 1)
                                    Else
                                        lngRtn = ZaikoCheck(m_SyuSouko.SOUKO_CD, m_SyuSouko.SOUKO_RM, m_NskNew.Bd(i).HIN_CD, PO_ErrMsg, 1)
                                    End If
                                Else
                                    '倉庫間移動だった場合
                                    If m_NskNew.Bd(i).Hin_LOT_FL = FKDef.genmLotFl.Lot Then
                                        lngRtn = ZaikoCheckLot(m_NskNew.Bd(i).SOUKO_CD, m_NskNew.Bd(i).SOUKO_RM, m_NskNew.Bd(i).HIN_CD, m_NskNew.Bd(i).LOT_RENBAN, PO_ErrMsg, 1)
                                    Else
                                        lngRtn = ZaikoCheck(m_NskNew.Bd(i).SOUKO_CD, m_NskNew.Bd(i).SOUKO_RM, m_NskNew.Bd(i).HIN_CD, PO_ErrMsg, 1)
                                    End If
                                End If
                                ' The results are handled exactly as on the incoming side: 0
                                ' passes, 100 and 200 depend on the Warning setting, and anything
                                ' else fails.
                                Select Case lngRtn
                                    Case 0   '正常
                                    Case 100, 200
                                        If FK01.gunyCHECK_ZAIKO = FKDef.genmCheck3Type.Warning Then
                                            PO_ErrRow = lngRow + m_SpdInfo.Fld(2).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(2).Retu

                                            Me.Enabled = True
                                            HideEditor(False)
                                            MainSpread.Focus()
                                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                            lngRtn = MessageBox.Show(PO_ErrMsg & vbCrLf & vbCrLf & _
                                                        "このまま続行してもよろしいですか？", _
                                                        C_GAMEN_NAME, _
                                                        MessageBoxButtons.YesNo, _
                                                        MessageBoxIcon.Question, _
                                                        MessageBoxDefaultButton.Button2 _
                                                        )
                                            Me.Enabled = False
                                            PO_ErrMsg = ""
                                            If lngRtn = DialogResult.Yes Then
                                                PO_ErrRow = -1                      'エラーの場合のエラー行インデックス（クリアしたい場合は-1を返す）
                                                PO_ErrCol = -1                      'エラーの場合のエラー列インデックス（クリアしたい場合は-1を返す）
                                                ' Continuing after an outgoing stock warning jumps
                                                ' straight to the sign checks for this row.
                                                GoTo LineNextSurTan
                                            Else
                                                Exit Function
                                            End If
                                        Else
                                            PO_ErrRow = lngRow + m_SpdInfo.Fld(2).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(2).Retu
                                            Exit Function
                                        End If
                                    Case Else   'エラーあり
                                        PO_ErrRow = lngRow + m_SpdInfo.Fld(2).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(2).Retu
                                        Exit Function
                                End Select
                            End If
                        End If
                    End If
' Every non-deleted row reaches this point, including rows without a product code or without stock
' checking.
LineNextSurTan:

                    '重量・数量・単価・金額の符号チェック
                    If lngDenkuIdx >= 0 Then
                        ' Sign checks are skipped when the division was not found in m_Denku, that
                        ' is, when lngDenkuIdx is negative.
                        errFlg = False

                        '重量、数量の入力チェック
                        If Trim(m_NskNew.Bd(i).DENKU_CD) <> "713" Then
                            ' A sign value of -1 requires values of 0 or below, 1 requires 0 or
                            ' above, and any other value requires exactly 0. Weight and quantity
                            ' are judged here, and division 713 skips them.
                            Select Case m_Denku(lngDenkuIdx).SUR_FUGO     '-1:マイナス  0:プラスマイナスなし   1:プラス
                                Case -1
                                    stSurFugo = "-"
                                    If blnJuryoEditable = True AndAlso m_NskNew.Bd(i).JUR > 0 Then
                                        'マイナスでないとエラー
                                        errFlg = True
                                    End If
                                    If blnSuryoEditable = True AndAlso m_NskNew.Bd(i).SUR > 0 Then
                                        'マイナスでないとエラー
                                        errFlg = True
                                    End If
                                Case 1
                                    stSurFugo = "+"
                                    If blnJuryoEditable = True AndAlso m_NskNew.Bd(i).JUR < 0 Then
                                        'プラスでないとエラー
                                        errFlg = True
                                    End If
                                    If blnSuryoEditable = True AndAlso m_NskNew.Bd(i).SUR < 0 Then
                                        'プラスでないとエラー
                                        errFlg = True
                                    End If
                                Case Else
                                    stSurFugo = "0"
                                    If blnJuryoEditable = True AndAlso m_NskNew.Bd(i).JUR <> 0 Then
                                        'ゼロでないとエラー
                                        errFlg = True
                                    End If
                                    If blnSuryoEditable = True AndAlso m_NskNew.Bd(i).SUR <> 0 Then
                                        'ゼロでないとエラー
                                        errFlg = True
                                    End If
                            End Select
                        End If

                        '単価の入力チェック
                        Select Case m_Denku(lngDenkuIdx).TANKA_FUGO    '-1:マイナス  0:プラスマイナスなし   1:プラス
                            ' Unit price follows the same three-way sign rule for every division,
                            ' including 713.
                            Case -1
                                stTanFugo = "-"
                                If blnTankaEditable = True AndAlso m_NskNew.Bd(i).TANKA > 0 Then
                                    'マイナスでないとエラー
                                    errFlg = True
                                End If
                            Case 1
                                stTanFugo = "+"
                                If blnTankaEditable = True AndAlso m_NskNew.Bd(i).TANKA < 0 Then
                                    'プラスでないとエラー
                                    errFlg = True
                                End If
                            Case Else
                                stTanFugo = "0"
                                If blnTankaEditable = True AndAlso m_NskNew.Bd(i).TANKA <> 0 Then
                                    'ゼロでないとエラー
                                    errFlg = True
                                End If
                        End Select

                        '金額の入力チェック
                        If Trim(m_NskNew.Bd(i).DENKU_CD) <> "713" AndAlso (m_Denku(lngDenkuIdx).SUR_FUGO = 0 OrElse m_Denku(lngDenkuIdx).TANKA_FUGO = 0) Then
                            ' When the quantity sign or the unit price sign is 0, the amount has
                            ' no derived sign, so the division's own amount sign (KNG_FUGO) is
                            ' used directly.
                            Select Case m_Denku(lngDenkuIdx).KNG_FUGO    '-1:マイナス  0:プラスマイナスなし   1:プラス
                                Case -1
                                    stKngFugo = "-"
                                    If blnKingakuEditable = True AndAlso m_NskNew.Bd(i).KIN > 0 Then
                                        'マイナスでないとエラー
                                        errFlg = True
                                    End If
                                Case 1
                                    stKngFugo = "+"
                                    If blnKingakuEditable = True AndAlso m_NskNew.Bd(i).KIN < 0 Then
                                        'プラスでないとエラー
                                        errFlg = True
                                    End If
                                Case Else
                                    stKngFugo = "0"
                                    If blnKingakuEditable = True AndAlso m_NskNew.Bd(i).KIN <> 0 Then
                                        'ゼロでないとエラー
                                        errFlg = True
                                    End If
                            End Select
                        ElseIf Trim(m_NskNew.Bd(i).DENKU_CD) <> "713" Then
                            ' When both the quantity and unit price signs are non-zero, the amount
                            ' sign is their product, as long as KNG_FUGO is non-zero. For example,
                            ' a quantity sign of -1 and a unit price sign of 1 give -1, so the
                            ' amount must not be positive; -1 and -1 give +1. A KNG_FUGO of 0
                            ' requires an amount of zero.
                            Select Case m_Denku(lngDenkuIdx).KNG_FUGO    '-1:マイナス  0:プラスマイナスなし   1:プラス
                                Case -1, 1
                                    ' The product is 1 only when both signs match, which means the
                                    ' amount must be zero or positive.
                                    If m_Denku(lngDenkuIdx).SUR_FUGO * m_Denku(lngDenkuIdx).TANKA_FUGO = 1 Then
                                        stKngFugo = "+"
                                        If blnKingakuEditable = True AndAlso m_NskNew.Bd(i).KIN < 0 Then
                                            'プラスでないとエラー
                                            errFlg = True
                                        End If
                                    Else
                                        stKngFugo = "-"
                                        If blnKingakuEditable = True AndAlso m_NskNew.Bd(i).KIN > 0 Then
                                            errFlg = True
                                        End If
                                    End If
                                Case Else
                                    stKngFugo = "0"
                                    If blnKingakuEditable = True AndAlso m_NskNew.Bd(i).KIN <> 0 Then
                                        'ゼロでないとエラー
                                        errFlg = True
                                    End If
                            End Select
                        End If

                        ' All sign failures on a row are gathered into one warning, which points
                        ' at field 1 of the detail.
                        If errFlg Then
                            PO_ErrRow = lngRow + m_SpdInfo.Fld(1).Dan
                            PO_ErrCol = m_SpdInfo.Fld(1).Retu
                            Me.Enabled = True
                            HideEditor(False)
                            MainSpread.Focus()
                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                            ' Division 713 shows only the expected unit price sign, because
                            ' weight, quantity and amount were not checked for it.
                            If Trim(m_NskNew.Bd(i).DENKU_CD) <> "713" Then
                                lngRtn = MessageBox.Show("伝区が " & m_Denku(lngDenkuIdx).DENKU_RM & " の場合、通常は" & vbCrLf & vbCrLf & _
                                            "   重量･数量＝ " & stSurFugo & " 、単価＝ " & stTanFugo & " 、金額＝ " & stKngFugo & vbCrLf & vbCrLf & _
                                            "で入力しておく必要があります。（行No＝" & m_NskNew.Bd(i).LINE_NO & "）" & vbCrLf & _
                                            "このまま続行してもよろしいですか？", _
                                            C_GAMEN_NAME, _
                                            MessageBoxButtons.YesNo, _
                                            MessageBoxIcon.Question, _
                                            MessageBoxDefaultButton.Button2 _
                                            )
                            Else
                                lngRtn = MessageBox.Show("伝区が " & m_Denku(lngDenkuIdx).DENKU_RM & " の場合、通常は" & vbCrLf & vbCrLf & _
                                            "   単価＝ " & stTanFugo & vbCrLf & vbCrLf & _
                                            "で入力しておく必要があります。（行No＝" & m_NskNew.Bd(i).LINE_NO & "）" & vbCrLf & _
                                            "このまま続行してもよろしいですか？", _
                                            C_GAMEN_NAME, _
                                            MessageBoxButtons.YesNo, _
                                            MessageBoxIcon.Question, _
                                            MessageBoxDefaultButton.Button2 _
                                            )
                            End If
                            ' The form goes back to disabled after the dialog. Yes clears the
                            ' position and the loop moves on to the next detail.
                            Me.Enabled = False
                            If lngRtn = DialogResult.Yes Then
                                PO_ErrRow = -1                      'エラーの場合のエラー行インデックス（クリアしたい場合は-1を返す）
                                PO_ErrCol = -1                      'エラーの場合のエラー列インデックス（クリアしたい場合は-1を返す）
                                PO_ErrMsg = ""
                            Else
                                ' No returns -255 with an empty message, leaving the cell position
                                ' set so the caller focuses the row.
                                PO_ErrMsg = ""
                                Exit Function
                            End If

                        End If
                    End If

                End If
            Next

            '明細行（空行以外）が存在する場合
            If m_BdTotal.LineCnt = 0 Then
                ' m_BdTotal.LineCnt is the count of non-empty details. Zero lines points at the
                ' product code cell of the first detail.
                PO_ErrRow = 0 + m_SpdInfo.Fld(2).Dan
                PO_ErrCol = m_SpdInfo.Fld(2).Retu
                PO_ErrMsg = "明細を1行以上入力して下さい。"
                Exit Function
            End If
            ' More than 200 lines is rejected unless cboSyoriKbn is index 5.
            If m_BdTotal.LineCnt > 200 AndAlso cboSyoriKbn.SelectedIndex <> 5 Then
                ' The error position is the last detail's field 1 cell. For example, 250 details
                ' with DanSuu 2 give row 498 plus Fld(1).Dan.
                PO_ErrRow = ((m_NskNew.Bd.Count - 1) * m_SpdInfo.DanSuu) + m_SpdInfo.Fld(1).Dan
                PO_ErrCol = m_SpdInfo.Fld(1).Retu
                PO_ErrMsg = "明細が" & 200 & "行を超えています。"
                Exit Function
            End If

            '正常ノーエラー
            ValidateSlip = 0   'ノーエラー

        Catch ex As Exception
            ' The stack trace is built inside the Catch, so frame 0 is ValidateSlip itself, not
            ' the line that threw. The message names this method's type and name.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
            ' Exceptions return -255 like other failures, with the exception text in PO_ErrMsg and
            ' no focus control or cell set.
            Exit Function
        End Try

    End Function


End Class
