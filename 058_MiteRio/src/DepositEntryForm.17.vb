' Validates the deposit entry form before saving, then prepares its detail lines for storage.
' ValidateEntry checks the slip number, the deposit and closing dates against the allowed input
' window, the person in charge and each undeleted detail line. It stops at the first blocking
' problem and reports where focus should go through its ByRef outputs, while some checks only warn
' and let the user continue. UpdateBdList walks the same m_NykNew.Details, sets tax code, rate and
' tax split by slip class, numbers new lines after the highest existing sequence, and collects
' distinct offset suppliers into m_DoujiSousai. Both functions return 0 on success and -255
' otherwise, with any message in PO_ErrMsg.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

    '================================================ＣＯＮＳＴ

    '================================================変数型定義

    '******************************************************************************
    '* 機能      入力チェック                                                     *
    '*                                                                            *
    '* 引数      PO_FocusCtl : 移動先コントロール                                 *
    '*           PO_ErrRow   : 移動する行                                         *
    '*           PO_ErrCol   : 移動する列                                         *
    '*           PO_ErrMsg   : エラーメッセージ格納                               *
    '*                                                                            *
    '* 戻り値    0     : 正常                                                     *
    '*           0以外 : エラー                                                   *
    '******************************************************************************
    Private Function ValidateEntry(ByRef PO_FocusCtl As Windows.Forms.Control, ByRef PO_ErrRow As Integer, ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless every check passes. Each Exit Try leaves it there, so the caller gets
        ' failure together with whatever focus control, or sheet row and column, was set just
        ' before the exit.
        Dim RtnCd As Integer = -255

        Dim RtnCd2 As Integer
        Dim NykList As New List(Of ReceiptDataAccess.ReceiptHeader)

        Dim i As Integer
        Dim DanTop As Integer
        Dim intChk As Integer
        Dim doujiSousai_flg As Boolean = False   '同時支払相殺伝票が存在したかどうか

        Try
            ' Outputs are reset first, so a failure not tied to a position (such as an unexpected
            ' result from the slip search) returns no control and row and column -1.
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            '運用情報共通の最新の値を取得
            FK01_GetUnyoInfoComm(PO_ErrMsg)

            '①入力チェック 伝票No
            If (m_Mode = MyMode.AddMulti OrElse m_Mode = MyMode.DoujiSousai) Then
                ' The number is only required when numbering is manual; with automatic numbering
                ' the slip number is not checked here.
                If (m_Saiban.SAIBANHOU = genmSaibanHou.Nyuryoku) Then
                    '番号採番方法 1:自動  2:入力
                    If txtDenNo.Text = "" Then
                        PO_FocusCtl = txtDenNo
                        PO_ErrMsg = "伝票Noを入力して下さい。"
                        Exit Try
                    End If
                    '同一伝票があった場合
                    With _depositData.m_Joken
                        .Initialize()
                        .DenNo_Fr = txtDenNo.Text
                        .DenNo_To = txtDenNo.Text
                    End With
                    ' Both ends of the search range are the typed number, so only slips with
                    ' exactly that number are looked up.
                    RtnCd2 = _depositData.GetDenpyoLst(NykList, PO_ErrMsg, True)
                    ' A result of 15 lets validation continue silently. A result of 0 asks the
                    ' user to confirm reuse, with No as the default button. Any other result ends
                    ' validation with the message GetDenpyoLst left in PO_ErrMsg.
                    If RtnCd2 <> 15 Then
                        If RtnCd2 = 0 Then
                            If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf &
                                               "この伝票Noで新規伝票の登録を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                'OK
                            Else
                                ' Declining fails with focus on the number box and no message of
                                ' its own.
                                PO_FocusCtl = txtDenNo
                                Exit Try
                            End If
                        Else
                            Exit Try
                        End If
                    End If
                End If
            End If
            ' In edit and delete modes the stored slip's original date must itself lie inside the
            ' input window; otherwise the slip is refused even if the newly entered date is valid.
            If m_Mode = MyMode.EditMulti OrElse m_Mode = MyMode.DeleteMulti Then     ' ・「変更前データの伝票日付」が入力可能年月日の範囲外の場合
                If Trim(gunyINP_MIN_YMD) <> "" Then
                    ' Dates are compared as text, so the order is chronological only when both
                    ' sides share the same fixed-width year-month-day form. A blank limit disables
                    ' that side of the window.
                    If gunyINP_MIN_YMD > m_NykOld.DEN_YMD Then
                        PO_FocusCtl = txtDenYmd                    ' 項目の位置情報を返す
                        PO_ErrMsg = "変更前データの入金日が入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、変更・削除できません"
                        Exit Try
                    End If
                End If
                If Trim(gunyINP_MAX_YMD) <> "" Then
                    If m_NykOld.DEN_YMD > gunyINP_MAX_YMD Then
                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "変更前データの入金日が入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、変更・削除できません"
                        Exit Try
                    End If
                End If
            End If

            '伝票日付
            If txtDenYmd.Value.HasValue = False Then
                PO_FocusCtl = txtDenYmd                    ' 項目の位置情報を返す
                PO_ErrMsg = "入金日を入力して下さい。"
                Exit Try
            End If
            If Trim(gunyINP_MIN_YMD) <> "" Then                   '１．伝票日付が入力制限を満たしているか？
                If gunyINP_MIN_YMD > txtDenYmd.Text Then
                    PO_FocusCtl = txtDenYmd                    ' 項目の位置情報を返す
                    PO_ErrMsg = "入金日には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then                   '１．伝票日付が入力制限を満たしているか？
                If txtDenYmd.Text > gunyINP_MAX_YMD Then
                    PO_FocusCtl = txtDenYmd                    ' 項目の位置情報を返す
                    PO_ErrMsg = "入金日には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            '締日
            If txtSimeYmd.Value.HasValue = False Then
                PO_FocusCtl = txtSimeYmd                    ' 項目の位置情報を返す
                PO_ErrMsg = "請求締日を入力して下さい。"
                Exit Try
            End If
            ' Equal dates pass; only a closing date earlier than the deposit date is rejected.
            If txtSimeYmd.Text < txtDenYmd.Text Then
                PO_FocusCtl = txtSimeYmd                    ' 項目の位置情報を返す
                PO_ErrMsg = "請求締日には入金日以降の日付を入力して下さい。"
                Exit Try
            End If

            '担当者コード
            If Trim(txtTanCd.Text) = "" Then
                PO_FocusCtl = txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                Exit Try
            End If
            '明細部チェック-----------------------------------------------------------
            For i = 0 To m_NykNew.Details.Count - 1
                ' Each detail occupies DanSuu sheet rows, so an error row is the block's top row
                ' plus the field's Dan offset. For example, DanSuu 2, detail index 3 and field Dan
                ' 1 give row 7.
                DanTop = (i * m_SpdInfo.DanSuu)

                ' Deleted lines skip every per-line check, but they are still seen by the
                ' class-618 flag set at the end of the loop.
                If m_NykNew.Details(i).DelChk = False Then          '削除されていないものだけ
                    '伝区名間違い警告メッセージ
                    '手形+現金の伝区を選択した場合、金額をマイナスにする必要がある。
                    '伝票区分で「支払」となっているにもかかわらず、金額がマイナスになっているケースがある。

                    ''マスタデータ取得
                    Dim DENKU_GET_IDX As Integer
                    ' A negative index means the class code was not found in m_Denku, and the
                    ' amount-sign warning further down is then skipped for this line.
                    DENKU_GET_IDX = FK07.FK07_GetDenkuIdx(m_Denku, m_NykNew.Details(i).DENKU_CD)

                    Dim KINGAKU As Boolean                                                                  '金額
                    With m_SpdInfo.Fld(7)
                        ' Field 7 is the amount cell. The sign warnings below only fire when that
                        ' cell is editable for this line.
                        KINGAKU = SpdComm.GetCellState_Editable(spd1_Main, DanTop + .Dan, .Retu)
                    End With

                    Select Case m_NykNew.Details(i).DENKU_CD
                        ' Bill-type classes need an issue date and a due date, and the due date
                        ' may precede neither the issue date nor the deposit date. Errors point at
                        ' the field-4 cell for a missing issue date and at the field-5 cell
                        ' otherwise.
                        Case "614", genmDenkuCd_684, genmDenkuCd_61D, genmDenkuCd_61F
                            If Trim(m_NykNew.Details(i).FUR_YMD) = "" Then
                                With m_SpdInfo.Fld(4)
                                    PO_ErrRow = DanTop + .Dan
                                    PO_ErrCol = .Retu
                                    PO_ErrMsg = "振出日を入力して下さい。"
                                End With
                                Exit Try
                            End If
                            If Trim(m_NykNew.Details(i).TEG_YMD) = "" Then
                                With m_SpdInfo.Fld(5)
                                    PO_ErrRow = DanTop + .Dan
                                    PO_ErrCol = .Retu
                                    PO_ErrMsg = "手形期日を入力して下さい。"
                                End With
                                Exit Try
                            End If
                            If (m_NykNew.Details(i).TEG_YMD < m_NykNew.Details(i).FUR_YMD) Then
                                With m_SpdInfo.Fld(5)
                                    PO_ErrRow = DanTop + .Dan
                                    PO_ErrCol = .Retu
                                    PO_ErrMsg = "手形期日には振出日以降の日付を入力して下さい。"
                                End With
                                Exit Try
                            End If
                            If (m_NykNew.Details(i).TEG_YMD < txtDenYmd.Text) Then
                                With m_SpdInfo.Fld(5)
                                    PO_ErrRow = DanTop + .Dan
                                    PO_ErrCol = .Retu
                                    PO_ErrMsg = "手形期日には入金日以降の日付を入力して下さい。"
                                End With
                                Exit Try
                            End If
                    End Select


                    '------------------------------------------------------------------------
                    '部課対応 ３１８相殺仕入先コードが未入力の場合、警告メッセージを出す
                    '------------------------------------------------------------------------
                    If (m_Mode = MyMode.AddMulti Or m_Mode = MyMode.EditMulti) AndAlso (m_NykNew.Details(i).DENKU_CD = genmDenkuCd_618 AndAlso gunyKAIKEI_SOFT <> 0) Then
                        ''マスタデータ取得
                        Dim tmpDenku() As FK07.gtypFK07Denku = Nothing
                        '(ALL)
                        Dim bumonLvl As String = "3"
                        Dim tmp_focus_cmbDenpyouKbn As Ctl_GcColorCombo = Nothing
                        Dim tmp_DENPYOU_KBN As String = ""
                        ' Reached only in add or edit mode, for class 618 when gunyKAIKEI_SOFT is
                        ' nonzero. The class list for level "3" is loaded and scanned for class
                        ' 318. If that list comes back Nothing, reading its Length throws and the
                        ' Catch reports it.
                        RtnCd2 = FK07.FK07_SetDenkuLst(bumonLvl, tmpDenku, tmp_focus_cmbDenpyouKbn, tmp_DENPYOU_KBN, 1, "", False)
                        For tbl_idx As Integer = 0 To tmpDenku.Length - 1
                            If tmpDenku(tbl_idx).DENKU_CD = genmDenkuCd_318 Then
                                ' No warning is given when class 318 has a nonzero SIWAKE_FL or
                                ' the line already names an offset supplier.
                                If tmpDenku(tbl_idx).SIWAKE_FL <> 0 OrElse m_NykNew.Details(i).SIRSK_CD.Trim <> "" Then
                                    Exit For
                                End If

                                Dim nextFlg As Boolean = False
                                With m_SpdInfo.Fld(1)
                                    PO_ErrRow = DanTop + .Dan
                                    PO_ErrCol = .Retu

                                    ' Before the dialog the form is re-enabled and the editor is
                                    ' opened on this line's field-1 cell; after the answer the
                                    ' form is disabled again.
                                    Me.Enabled = True   'この後表示するメッセージでEnter等を押すと反応するため
                                    HideEditor(False)
                                    DetailSheet.Focus()    'アクティブコントロールをDetailSheetにしておかないとShowEditorが効かない？
                                    ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                                    ' Yes clears the position and carries on with the remaining
                                    ' checks. No ends validation with an empty message but leaves
                                    ' the row and column set to this cell.
                                    intChk = MessageBox.Show("相殺仕入先の指定がありません。このまま登録してよろしいですか？" & vbCrLf & "(支払伝票の「相殺」は仕訳転記されません)", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    If intChk = vbYes Then
                                        ''OK
                                        nextFlg = True
                                    End If
                                    Me.Enabled = False

                                    If nextFlg = True Then
                                        PO_ErrRow = -1
                                        PO_ErrCol = -1
                                        PO_ErrMsg = ""
                                        Exit For
                                    Else
                                        PO_ErrMsg = ""
                                        Exit Try
                                    End If
                                End With
                            End If
                        Next
                    End If
                    '------------------------------------------------------------------------
                    '部課対応　確認メッセージ終わり
                    '------------------------------------------------------------------------

                    '伝区名間違い警告メッセージ(部課の影響なし) 
                    If DENKU_GET_IDX >= 0 Then
                        Dim IsErrFL As Boolean = False
                        Dim KngFugo As String
                        ' Picks the expected amount sign. When SUR_FUGO or TANKA_FUGO is 0,
                        ' KNG_FUGO decides directly: 1 means plus, -1 means minus, anything else
                        ' means zero. Otherwise, for KNG_FUGO of ±1 the product of SUR_FUGO and
                        ' TANKA_FUGO decides. For example, -1 times -1 gives 1, so "+" is expected
                        ' and a negative amount warns.
                        If m_Denku(DENKU_GET_IDX).SUR_FUGO = 0 OrElse m_Denku(DENKU_GET_IDX).TANKA_FUGO = 0 Then
                            Select Case m_Denku(DENKU_GET_IDX).KNG_FUGO
                                Case 1      ' 符号が正
                                    KngFugo = "+"
                                    If KINGAKU = True AndAlso m_NykNew.Details(i).KIN < 0 Then IsErrFL = True
                                Case -1     ' 符号が負
                                    KngFugo = "-"
                                    If KINGAKU = True AndAlso m_NykNew.Details(i).KIN > 0 Then IsErrFL = True
                                Case Else
                                    KngFugo = "0"
                                    If KINGAKU = True AndAlso m_NykNew.Details(i).KIN <> 0 Then IsErrFL = True
                            End Select

                        Else
                            Select Case m_Denku(DENKU_GET_IDX).KNG_FUGO
                                Case 1, -1
                                    If CInt(m_Denku(DENKU_GET_IDX).SUR_FUGO) * m_Denku(DENKU_GET_IDX).TANKA_FUGO = 1 Then
                                        KngFugo = "+"
                                        If KINGAKU = True AndAlso m_NykNew.Details(i).KIN < 0 Then IsErrFL = True
                                    Else
                                        KngFugo = "-"
                                        If KINGAKU = True AndAlso m_NykNew.Details(i).KIN > 0 Then IsErrFL = True
                                    End If

                                Case Else
                                    KngFugo = "0"
                                    If KINGAKU = True AndAlso m_NykNew.Details(i).KIN <> 0 Then IsErrFL = True
                            End Select
                        End If

                        ' A sign mismatch is only a warning. The dialog names the class, the
                        ' expected sign and the line number. Yes clears the position and the loop
                        ' moves on; No fails with an empty message and keeps the cell position.
                        If IsErrFL = True Then
                            With m_SpdInfo.Fld(1)
                                PO_ErrRow = DanTop + .Dan
                                PO_ErrCol = .Retu

                                Me.Enabled = True   'この後表示するメッセージでEnter等を押すと反応するため
                                HideEditor(False)
                                DetailSheet.Focus()    'アクティブコントロールをDetailSheetにしておかないとShowEditorが効かない？
                                ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                                intChk = MessageBox.Show("伝区が " & m_Denku(DENKU_GET_IDX).DENKU_RM & " の場合、通常は" & vbCrLf &
                                vbCrLf &
                                        "   金額＝ " & KngFugo & vbCrLf &
                                        vbCrLf &
                                        "で入力しておく必要があります。（行No＝" & m_NykNew.Details(i).LINE_NO & "）" & vbCrLf &
                                        "このまま続行してもよろしいですか？",
                                             C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                Me.Enabled = False

                                If intChk <> vbYes Then
                                    PO_ErrMsg = ""
                                    Exit Try
                                Else
                                    PO_ErrRow = -1
                                    PO_ErrCol = -1
                                    PO_ErrMsg = ""
                                End If
                            End With

                        End If
                    End If

                End If

                ' Set by any class-618 line, deleted or not. It is only used after the loop, for
                ' the edit-mode notice.
                If doujiSousai_flg = False AndAlso m_NykNew.Details(i).DENKU_CD = genmDenkuCd_618 Then
                    doujiSousai_flg = True
                End If
            Next

            ' Advance-receipt slips check only the first line's amount, and the line-count limits
            ' below do not apply. Details must hold at least one line, or the indexing throws and the
            ' Catch returns the message.
            If m_Target.NYUDEN_SYU_FL = genmNyuShaDenSyuFl.MaeFuri Then
                ' 前受入金の場合の金額チェック
                If m_NykNew.Details(0).KIN = 0 Then
                    With m_SpdInfo.Fld(7)
                        PO_ErrRow = 0 + .Dan
                        PO_ErrCol = .Retu
                        PO_ErrMsg = "金額を入力して下さい。"
                    End With
                    Exit Try
                End If
            Else
                '行数が１行には達していない
                If m_BdTotal.LineCnt = 0 Then
                    With m_SpdInfo.Fld(0)
                        PO_ErrRow = 0 + .Dan
                        PO_ErrCol = .Retu
                        PO_ErrMsg = "明細を1行以上入力して下さい。"
                    End With
                    Exit Try
                End If

                '行数が200行を超過している
                If m_BdTotal.LineCnt > 200 Then
                    With m_SpdInfo.Fld(1)
                        ' Points at the last detail block's field-1 row. For example, 201 details
                        ' with DanSuu 2 and Dan 0 give row 400.
                        PO_ErrRow = ((m_NykNew.Details.Count - 1) * m_SpdInfo.DanSuu) + .Dan
                        PO_ErrCol = .Retu
                        PO_ErrMsg = "明細が" & 200 & "行を超えています。"
                    End With
                    Exit Try
                End If
            End If

            '相殺仕入先の設定がある伝票(同時支払相殺伝票)が存在する場合
            If doujiSousai_flg = True AndAlso m_Mode = MyMode.EditMulti Then
                ' Informational only. The OK dialog blocks nothing, and it appears only in edit
                ' mode after every blocking check has passed.
                MessageBox.Show("相殺入金の行を含む伝票を修正しようとしています。" & vbCrLf & "相殺入金に対応する同時支払相殺伝票がある場合は、" & vbCrLf & "その支払伝票についても同様に修正して下さい。",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            RtnCd = 0
        Catch ex As System.Exception
            ' Frame 0 of a fresh stack trace is this method, so the message ends with the class
            ' and method name, and RtnCd keeps -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        ' Returns 0 after all checks pass, and -255 on any blocking error, declined warning or
        ' exception.
        Return RtnCd
    End Function

    '******************************************************************************
    '* 機能      単独画面明細情報を構造体に格納                                  *
    '*                                                                            *
    '* 引数      PO_ErrMsg : エラーメッセージ                                     *
    '*                                                                            *
    '* 戻り値    0     : 正常                                                     *
    '*           0以外 : エラー                                                   *
    '******************************************************************************
    Private Function UpdateBdList(ByRef PO_ErrMsg As String) As Integer
        Dim RtnCd As Integer = -255
        Dim WK_SEQ As Integer
        Dim j As Integer
        Dim dBd As New ReceiptDataAccess.ReceiptDetail

        Try
            PO_ErrMsg = ""

            ' Reset to a single element. Index 0 stays unused and suppliers are stored from index
            ' 1, which is where the duplicate scan starts.
            ReDim m_DoujiSousai(0)

            '明細挿入行のMEI_SEQを算出
            If (m_Mode = MyMode.AddMulti) Then
                '新規の場合マックスシーケンス番号＝０（ヘッダー情報インスタンス時に既に初期化している)
                WK_SEQ = 0
            Else
                'それ以外の場合は訂正前の登録時伝票データの最大シーケンス番号からスタート
                WK_SEQ = m_NykOld.Max_MEI_SEQ
            End If
            '構造体に明細データをセット
            For j = 0 To m_NykNew.Details.Count - 1
                ' Deleted lines are left as they are: they get no tax values and no sequence
                ' number, and they add no supplier.
                If m_NykNew.Details(j).DelChk = False Then   ' 削除されていないものすべて
                    ' All changes to dBd are stored back into Details(j) at the end of this block.
                    dBd = m_NykNew.Details(j)

                    '消費税コードを伝票区分から取得----------------------------------
                    Select Case dBd.DENKU_CD
                        ' Classes 611 and 681 take gunyKAZEI_SIR_CD, and the rate is looked up for
                        ' that code as of the deposit date. ZEIOFF and ZEI are then passed to
                        ' COM07_CalcZeiOff along with KIN, the rate, Com07.TaxKind.Uti and the
                        ' customer's TAX_HSU_FL.
                        Case genmDenkuCd_611, genmDenkuCd_681                                           ' 現金入金,現金移動
                            dBd.KAZEI_CD = gunyKAZEI_SIR_CD
                            dBd.ZEIRIT = MDL_FK14.FK14_GetZeirit(_taxCategories, dBd.KAZEI_CD, txtDenYmd.Text)
                            Call COM07_CalcZeiOff(dBd.KIN,
                                                  dBd.ZEIRIT,
                                                  Com07.TaxKind.Uti,
                                                  m_Toksk.TAX_HSU_FL,
                                                  dBd.ZEIOFF,
                                                  dBd.ZEI)
                        ' For these classes the code depends on the customer's TAX_PROC_FL:
                        ' anything other than Nasi gives gunyKAZEI_URI_CD, and Nasi gives
                        ' gunyHIKZI_URI_CD. Rate and split are then computed the same way as for
                        ' the cash classes.
                        Case genmDenkuCd_617, genmDenkuCd_618, genmDenkuCd_687, genmDenkuCd_61Y, genmDenkuCd_61Z ' 手数料,キャンセル料,為替差損益,相殺、辞退,
                            If m_Toksk.TAX_PROC_FL <> genmTaxProcFl.Nasi Then
                                dBd.KAZEI_CD = gunyKAZEI_URI_CD
                            Else
                                dBd.KAZEI_CD = gunyHIKZI_URI_CD
                            End If
                            dBd.ZEIRIT = MDL_FK14.FK14_GetZeirit(_taxCategories, dBd.KAZEI_CD, txtDenYmd.Text)
                            Call COM07_CalcZeiOff(dBd.KIN,
                                                  dBd.ZEIRIT,
                                                  Com07.TaxKind.Uti,
                                                  m_Toksk.TAX_HSU_FL,
                                                  dBd.ZEIOFF,
                                                  dBd.ZEI)
                        ' Every other class carries no tax: an empty code, zero rate and tax, and
                        ' the whole amount as ZEIOFF.
                        Case Else
                            dBd.KAZEI_CD = ""
                            dBd.ZEIRIT = 0
                            dBd.ZEIOFF = dBd.KIN
                            dBd.ZEI = 0
                    End Select
                    '------------------------------------------------------------------
                    '明細挿入行のMEI_SEQを調整
                    If dBd.MEI_SEQ = 0 Then
                        ' Lines that already hold a sequence keep it. New lines are numbered on
                        ' from the starting value, which is 0 in add mode and m_NykOld.Max_MEI_SEQ
                        ' otherwise. For example, a maximum of 5 with two new lines gives 6 and 7.
                        WK_SEQ = WK_SEQ + 1
                        dBd.MEI_SEQ = WK_SEQ
                    End If

                    '同時支払相殺伝票に必要な仕入先をキャッシュする
                    If dBd.DENKU_CD = genmDenkuCd_618 _
                        AndAlso Trim(dBd.SIRSK_CD) <> "" Then

                        Dim regist As Boolean = False

                        ' Suppliers are matched on the trimmed code, so each distinct code is kept
                        ' once, with the name from the first line that used it.
                        For idx As Integer = 1 To m_DoujiSousai.Length - 1
                            If m_DoujiSousai(idx).SIRSK_CD = Trim(dBd.SIRSK_CD) Then
                                '既に登録済み
                                regist = True
                                Exit For
                            End If
                        Next

                        If regist = False Then
                            '同時支払相殺伝票が必要な行である場合、仕入先コードを保存
                            Dim insertIndex As Integer = m_DoujiSousai.Length
                            ' Grows the array by one and appends at the old length, keeping the
                            ' earlier entries.
                            ReDim Preserve m_DoujiSousai(insertIndex)

                            With m_DoujiSousai(insertIndex)
                                .SIRSK_CD = Trim(dBd.SIRSK_CD)
                                .SIRSK_RM = Trim(dBd.SIRSK_RM)
                            End With
                        End If
                    End If


                    m_NykNew.Details(j) = dBd

                End If
            Next
            RtnCd = 0
        Catch ex As System.Exception
            ' Lines processed before an exception have already been written back and m_DoujiSousai
            ' may be partly filled, while RtnCd stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
        Return RtnCd

    End Function

End Class
