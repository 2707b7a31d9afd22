' Validates the sales slip held on the form before it is saved, through the single function
' ErrCheck_2, which returns Com01Def.Com01Err.Ok when every check passes and -255 otherwise.
' Header fields are checked first: customer name, slip number (only when the numbering method is
' Nyuryoku in Add_2 mode), posting flag, date windows, billing closing date, staff and ship date.
' Each non-deleted detail line in m_UriNew.Bd is then walked, and the line count and the
' customer's credit limit are checked last. The first failing check sets a focus control or a grid
' row and column, plus a message, and returns. Some checks instead show a Yes/No dialog and go on
' only on Yes.
Imports FarPoint.Win.Spread

Imports LornefenCom.Utility.GridOperator

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "登録前チェック"
    '
    '-------------------------------------------------------------------------------
    '　機能：登録前チェック処理
    '　引数：PO_ErrRow - (OUT)エラー発生行 (0>=)  エラーに関わる行なしは マイナス値
    '　　　：PO_ErrCol - (OUT)エラー発生列 (0>=)  エラーに関わる行なしは マイナス値
    '　戻値：0=正常、0<異常
    '-------------------------------------------------------------------------------
    Private Function ErrCheck_2(ByRef PO_FocusCtl As Control, ByRef PO_ErrRow As Integer, ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure code. Every Exit Function before the final assignment returns it,
        ' and the Catch leaves it too, so only a run that reaches the end returns Ok. A declined
        ' dialog also returns it. The dialogs inside the detail loop clear PO_ErrMsg before a No
        ' returns.
        ErrCheck_2 = -255

        ' Any exception thrown inside lands in the Catch, which returns -255 with the exception
        ' text as the message. One example is CInt failing on slip number text that is not a
        ' number.
        Try
            Dim liRet As Integer

            Dim li_i As Integer

            Dim JDanOffset As Integer               '単位数考慮後の重量･数量

            ' Set once per non-deleted line from whether the matching grid cell can be edited, and
            ' read only by the sign check.
            Dim bJ As Boolean
            Dim bT As Boolean
            Dim bG As Boolean
            Dim bK As Boolean
            Dim bGK As Boolean
            Dim bKin As Boolean

            ' bNg has two opposite meanings. In the tax class search, True means the code was
            ' found and is in use. In the sign check, True means a sign rule is broken.
            Dim bNg As Boolean
            ' sNg1 first holds the tax class start date MinSEKOU for the date comparison, and then
            ' the expected quantity sign text for the sign dialog. sNg2 and sNg3 hold the price
            ' and amount sign text.
            Dim sNg1 As String
            Dim sNg2 As String
            Dim sNg3 As String

            ' Index of the line's slip class in m_Denku. The sign check runs only when it is zero
            ' or more.
            Dim liDenkuIdx As Integer

            ' GetDenpyoLst fills this during the slip number lookup, but only the result code of
            ' that call is used here, not the list.
            Dim UriLst As New List(Of CLS_D11_Uri.gtypUriHd)

            ' Outputs are reset before any check. A header error sets PO_FocusCtl and leaves row
            ' and column at -1. A detail or line-count error sets row and column and leaves
            ' PO_FocusCtl as Nothing. A credit limit failure sets neither.
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            'ZAIKO_CHECK OK
            ReDim m_ZaikoChecked(0)
            ' ReDim without Preserve drops whatever this array and m_ZaikoChecked held and leaves
            ' one element each, so nothing recorded in them by an earlier run of this check
            ' remains.
            ReDim m_ZaikoChecked_Lot(0)

            '運用上の基本情報を取得しておく
            FK01_GetUnyoInfoComm(PO_ErrMsg)

            '得意先名
            If (Trim(Me.txtTokskNm1.Text) = "") Then
                'エラー:転移なし
                PO_FocusCtl = txtTokskNm1
                ' Trim makes a name of only spaces count as empty. This check returns before the
                ' slip number lookup and before every dialog, so no question is put to the user
                ' while the name is missing.
                PO_ErrMsg = "得意先名を入力して下さい。"
                'ほかのエラーチェックとのかねあいで、得意先名未入力時のエラー復帰をここへ移動
                Exit Function
            End If

            '伝票No
            If (m_Mode = MyMode.Add_2) Then
                ' The slip number is checked only when adding and only when the numbering method
                ' is Nyuryoku. In other modes or methods, the number on screen is not examined
                ' here.
                If (m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku) Then
                    ' This test does not trim, so it only catches a field with no text at all.
                    If (Me.txtDenNo.Text = "") Then
                        PO_FocusCtl = txtDenNo
                        PO_ErrMsg = "伝票Noを入力して下さい。"
                        Exit Function
                    Else
                        ' 999999999 is held back for the consumption tax slip, so a manually
                        ' numbered slip may not take it.
                        If (CInt(txtDenNo.Text) = 999999999) Then
                            '消費税伝票のNoで登録させない
                            PO_FocusCtl = txtDenNo
                            PO_ErrMsg = "入力された伝票Noは、消費税伝票の伝票Noとしてシステムで使用されています。" & vbCrLf & "他の番号を入力して下さい。"
                            Exit Function
                        End If
                        ' Resetting the search condition and putting the same value at both ends
                        ' of the range makes GetDenpyoLst look for this one number only.
                        With m_clsUri.m_Joken
                            .Initialize()
                            .DenNo_Fr = txtDenNo.Text
                            .DenNo_To = txtDenNo.Text
                        End With
                        ' The third argument is passed as True. The slips found land in UriLst,
                        ' but only liRet decides what happens next.
                        liRet = m_clsUri.GetDenpyoLst(UriLst, PO_ErrMsg, True)
                        ' Inv means the number is unused, so checking goes on. Ok means
                        ' it already exists, and the user must confirm the reuse, with No as the
                        ' default button. Any other result stops the check.
                        Select Case (liRet)
                            Case Com01Def.Com01Err.Inv
                            Case Com01Def.Com01Err.Ok
                                If (MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf & "この伝票Noで新規伝票の登録を続行しますか？" _
                                    , C_GAMEN_NAME _
                                    , MessageBoxButtons.YesNo _
                                    , MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes) Then
                                    ' Declining moves focus to the number field but leaves
                                    ' PO_ErrMsg as it was, so the caller gets failure without a
                                    ' new message.
                                    PO_FocusCtl = txtDenNo
                                    Exit Function
                                End If
                            Case Else
                                ' GetDenpyoLst was handed PO_ErrMsg, so whatever text it wrote
                                ' there is what the caller sees.
                                Exit Function
                        End Select
                    End If
                End If
            End If

            '計上チェックフラグの確認
            If (chkKeijoFl.Checked = False) Then
                ' With the posting check off, the user must confirm. No is the default button, so
                ' pressing Enter cancels the save.
                If (MessageBox.Show("計上チェックOFFです。そのまま登録しますか？" _
                            , C_GAMEN_NAME _
                            , MessageBoxButtons.YesNo _
                            , MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes) Then
                    ' Declining leaves PO_ErrMsg untouched and moves focus to the checkbox. A
                    ' checked box skips the question entirely.
                    PO_FocusCtl = chkKeijoFl
                    Exit Function
                End If
            End If

            '2022.6.14 日付チェック時の不具合改修
            If m_Mode = MyMode.Edit_2 OrElse m_Mode = MyMode.Delete_2 Then

                '更新・削除対象の伝票日付が入力可能最小日付より前
                If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                    ' On edit or delete, the date stored before the change must also lie inside
                    ' the allowed window. This holds even if the new date does, so a slip cannot
                    ' be moved out of a closed period.
                    If FK01.gunyINP_MIN_YMD > m_UriOld.DEN_YMD Then
                        ' m_UriOld carries the slip's date from before the change, as the message
                        ' states. The edited date in txtDenYmd is checked separately below against
                        ' the same window.
                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "変更前データの売上日が入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、変更・削除できません"
                        Exit Function
                    End If
                End If

                '更新・削除対象の伝票日付が入力可能最大日付より後
                If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                    ' Only a strictly later old date fails, so an old date equal to the maximum
                    ' still passes. A setting that is blank after Trim skips this bound.
                    If m_UriOld.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "変更前データの売上日が入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、変更・削除できません"
                        Exit Function
                    End If
                End If

            End If


            '売上日
            If (txtDenYmd.Value Is Nothing) Then
                'エラー:転移なし
                PO_FocusCtl = txtDenYmd
                ' A Nothing value means the date control is empty. The text comparisons below rely
                ' on this check having passed first.
                PO_ErrMsg = "売上日を入力して下さい。"
                Exit Function
            End If

            '入力可能最小日付より前の日付で登録されているか
            If (Trim(FK01.gunyINP_MIN_YMD) <> "") Then
                ' Dates are compared as strings. This only matches date order while both sides use
                ' the same fixed-width digit format. The same applies to every date comparison in
                ' this function.
                If (FK01.gunyINP_MIN_YMD > txtDenYmd.Text) Then
                    ' Equal dates pass, because only a minimum strictly greater than the slip date
                    ' fails. A setting of only spaces counts as unset.
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "売上日には、入力可能年月日自(" _
                        & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) _
                        & ")以降の日付のみ入力可能です。"
                    Exit Function
                End If
            End If

            '入力可能最大日付より後の日付で登録されているか
            If (Trim(FK01.gunyINP_MAX_YMD) <> "") Then
                ' The same rule applies from the other side: the slip date may equal the maximum
                ' but not exceed it.
                If (txtDenYmd.Text > FK01.gunyINP_MAX_YMD) Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "売上日には、入力可能年月日至(" _
                        & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) _
                        & ")以下の日付のみ入力可能です。"
                    Exit Function
                End If
            End If

            '請求締日
            If (txtSimeYmd.Value Is Nothing) Then
                'エラー:転移なし
                PO_FocusCtl = txtSimeYmd
                ' The closing date is checked in three steps: first that it is present, then that
                ' it is not before the slip date, then FK01_CheckSimeYmd with m_SimeYmdChkArgs and
                ' m_sKaisyuCd.
                PO_ErrMsg = "請求締日を入力して下さい。"
                Exit Function
            ElseIf (txtSimeYmd.Text < txtDenYmd.Text) Then
                'エラー:転移なし
                PO_FocusCtl = txtSimeYmd
                ' A closing date equal to the slip date passes. Only a strictly earlier one fails.
                PO_ErrMsg = "請求締日には売上日以降の日付を入力して下さい。"
                Exit Function
            Else
                ' FK01_CheckSimeYmd writes its own error text into PO_ErrMsg.
                liRet = FK01_CheckSimeYmd(txtSimeYmd.Text, m_SimeYmdChkArgs, m_sKaisyuCd, "", PO_ErrMsg)
                ' Any nonzero result fails, not just one particular error code.
                If (liRet <> 0) Then
                    'エラー:転移あり
                    PO_FocusCtl = txtSimeYmd
                    'PO_ErrMsg:FK01_CheckSimeYmd() にてセット済み
                    Exit Function
                End If
            End If

            '担当者
            If (Trim(Me.txtTanCd.Text) = "") Then
                ' Only presence is checked here. Whether the staff code exists is not tested in
                ' this function.
                PO_FocusCtl = txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                Exit Function
            End If

            '出庫日（配荷日）
            If (txtHaitYmd.Value Is Nothing) Then
                'エラー:転移なし
                PO_FocusCtl = txtHaitYmd
                ' The ship date is only required. It is not compared with the input window or the
                ' slip date.
                PO_ErrMsg = "出庫日を入力して下さい。"
                Exit Function
            End If

            '各行ループ
            For li_i = 0 To m_UriNew.Bd.Count - 1
                ' Each detail line takes DanSuu grid rows, so JDanOffset is the line's first row.
                ' A field's cell is row JDanOffset + Fld(n).Dan and column Fld(n).Retu. Example:
                ' with DanSuu = 2, the line at index 3 starts at row 6, and if Fld(4).Dan is 1,
                ' its product code cell is row 7.
                JDanOffset = li_i * m_SpdInfo.DanSuu
                ' Lines marked for deletion skip every line check. They are also not used for the
                ' line-count checks below, which read m_BdTotal instead.
                If (m_UriNew.Bd(li_i).DelChk = False) Then

                    '重量や単価の入力欄が入力可であるかの確認
                    '　得意先・伝票区分によって入力可・入力不可、必須・任意が異なる
                    liDenkuIdx = FK07_GetDenkuIdx(m_Denku, m_UriNew.Bd(li_i).DENKU_CD)
                    ' These flags come from the live cell state. A value the user cannot edit for
                    ' this customer and slip class is skipped by the sign check below. The pairs
                    ' are bJ with JUR, bT with SUR, bG with GENTANKA, bK with TANKA, bGK with
                    ' GEN_ZEIOFF_MOTO and bKin with KIN.
                    bJ = SpdComm.GetCellState_Editable(spd1_Main, JDanOffset + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu)
                    bT = SpdComm.GetCellState_Editable(spd1_Main, JDanOffset + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu)
                    bG = SpdComm.GetCellState_Editable(spd1_Main, JDanOffset + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu)
                    bK = SpdComm.GetCellState_Editable(spd1_Main, JDanOffset + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu)
                    bGK = SpdComm.GetCellState_Editable(spd1_Main, JDanOffset + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu)
                    bKin = SpdComm.GetCellState_Editable(spd1_Main, JDanOffset + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu)

                    ' Trim lets a slip class code stored with padding still match the listed
                    ' codes.
                    Select Case Trim(m_UriNew.Bd(li_i).DENKU_CD)
                        ' Only these slip classes require a product code. Other classes may leave
                        ' it blank, and then the existence check below is skipped as well.
                        Case "510", "520", "530", "511", "521", "531", "512", "522", "532", "513", "523", "533"
                            '商品コード
                            If Trim(m_UriNew.Bd(li_i).HIN_CD) = "" Then
                                '必須エラー
                                PO_ErrRow = JDanOffset + m_SpdInfo.Fld(4).Dan
                                ' Fld(4) is the product code cell. Several later errors and
                                ' warnings on a line point at this same cell.
                                PO_ErrCol = m_SpdInfo.Fld(4).Retu
                                PO_ErrMsg = "商品コードを入力して下さい。"
                                Exit Function
                            End If
                        Case Else
                    End Select

                    '商品存在チェック
                    If m_UriNew.Bd(li_i).HIN_CD.Trim <> "" Then
                        ' Only the product code varies here; the other arguments are fixed blanks
                        ' and zeros. After an Ok result, the purchase expense flag is read from
                        ' gusrFK02_Hin.
                        liRet = FK02_Search_Hin(m_UriNew.Bd(li_i).HIN_CD, False, FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                        If liRet <> Com01Def.Com01Err.Ok Then
                            ' The error points at the product code cell whatever result came back.
                            PO_ErrRow = JDanOffset + m_SpdInfo.Fld(4).Dan
                            PO_ErrCol = m_SpdInfo.Fld(4).Retu
                            ' Only a not-found result gets a message here. Other results leave
                            ' PO_ErrMsg as FK02_Search_Hin left it.
                            If (liRet = Com01Def.Com01Err.Inv) Then
                                PO_ErrMsg = "この商品コードは他の端末により割り込み削除されました。"
                            End If
                            Exit Function
                        Else
                            ' A product flagged for purchase expenses is refused on a sales slip
                            ' even though it exists.
                            If gusrFK02_Hin.SYOKEIHI_FL = 1 Then
                                '2020.1.7 仕入経費は入力不可とする
                                PO_ErrRow = JDanOffset + m_SpdInfo.Fld(4).Dan
                                PO_ErrCol = m_SpdInfo.Fld(4).Retu
                                ' The product exists, but the error still points at its code cell,
                                ' so the user has to choose another product.
                                PO_ErrMsg = "この商品コードは仕入経費用商品のため、売上伝票では入力できません。"
                                Exit Function
                            End If
                        End If
                    End If


                    '倉庫入力必須チェック
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso _
                        m_UriNew.Bd(li_i).Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                        ' Only reached when warehouses are in use (gunyUSE_SOUKO is Ari) and the
                        ' product needs stock management. Trim makes a code of only spaces count
                        ' as blank.
                        If m_UriNew.Bd(li_i).SOUKO_CD.Trim = "" Then
                            Select Case Trim(m_UriNew.Bd(li_i).DENKU_CD)
                                ' Only these six classes, a subset of the twelve that require a
                                ' product code, make the warehouse mandatory. The other classes
                                ' accept a blank warehouse.
                                Case "510", "520", "530", "511", "521", "531"
                                    '倉庫コード 必須エラー
                                    PO_ErrRow = JDanOffset + m_SpdInfo.Fld(7).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(7).Retu
                                    PO_ErrMsg = "この明細の商品は在庫管理要否＝要のため、倉庫を入力して下さい。"
                                    Exit Function
                                Case Else
                            End Select

                        End If
                    End If

                    Select Case Trim(m_UriNew.Bd(li_i).DENKU_CD)
                        ' Lot rules apply only to the same six classes. A lot-managed product on
                        ' any other class is not asked for a lot number here.
                        Case "510", "520", "530", "511", "521", "531"
                            'LOTNo
                            '　LOT管理対象の場合
                            '　・必須チェック
                            '　・日付警告(入庫日 < 出荷日)はShowDialogにて処理
                            If m_UriNew.Bd(li_i).Hin_LOT_FL = FKDef.genmLotFl.Lot Then
                                ' Trim counts a lot number of only spaces as missing. A missing
                                ' lot number is a hard error with no dialog.
                                If m_UriNew.Bd(li_i).LOT_NO.Trim = "" Then
                                    PO_ErrRow = JDanOffset + m_SpdInfo.Fld(9).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(9).Retu
                                    PO_ErrMsg = "LOTNoを入力して下さい。"
                                    Exit Function
                                ElseIf (txtDenYmd.Text < m_UriNew.Bd(li_i).LOT_IN_YMD) Then
                                    PO_ErrRow = JDanOffset + m_SpdInfo.Fld(9).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(9).Retu
                                    'ShowDialog Start
                                    Me.Enabled = True
                                    ' The form is enabled, HideEditor is called, the grid takes
                                    ' focus, and ShowEditor receives the error row and column
                                    ' before the question is asked. Every dialog inside the loop
                                    ' uses this same sequence.
                                    HideEditor(False)
                                    spd1.Focus()
                                    ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                    liRet = MessageBox.Show("指定されているロットの入庫日が伝票日付より後の日付になっています。" & vbCrLf & vbCrLf & "このまま続行してもよろしいですか？" _
                                                            , C_GAMEN_NAME _
                                                            , MessageBoxButtons.YesNo _
                                                            , MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    ' The form goes back to disabled as soon as the answer is in,
                                    ' whichever button was pressed.
                                    Me.Enabled = False
                                    ' Cleared because the dialog itself was the message. A No
                                    ' therefore returns failure with an empty message and the
                                    ' error cell still set.
                                    PO_ErrMsg = ""
                                    ' The buttons are YesNo, so any answer other than No means
                                    ' Yes, and the checks go on with the next rule for this line.
                                    If (liRet = Windows.Forms.DialogResult.No) Then
                                        'Err
                                        Exit Function
                                    Else
                                        'Continue
                                        PO_ErrRow = -1
                                        ' Row and column go back to -1, so an accepted warning
                                        ' leaves no error cell behind if the run later succeeds.
                                        PO_ErrCol = -1
                                        'ShowDialog End
                                    End If
                                Else
                                    'OK
                                End If
                            Else
                                'LOT管理でない品に　LOTNoの入力はあり得ない
                            End If
                        Case Else
                    End Select

                    '課税区分の妥当性
                    '　有効課税区分でないならShowDialogにて処理
                    If m_UriNew.Bd(li_i).KAZEI_CD <> "" Then
                        ' sNg1 is cleared so that a code missing from m_KazeiUri does not keep a
                        ' start date from an earlier line.
                        bNg = False
                        sNg1 = ""
                        ' m_KazeiUri is searched in order, so with duplicate codes only the first
                        ' entry counts.
                        For liw As Integer = 0 To m_KazeiUri.Length - 1
                            If (m_UriNew.Bd(li_i).KAZEI_CD = m_KazeiUri(liw).KAZEI) Then
                                ' The start date is taken even when the code is set to not used.
                                ' The date check below therefore still applies after the user
                                ' accepts the warning.
                                sNg1 = m_KazeiUri(liw).MinSEKOU
                                ' Here bNg = True means the code was found and is in use. The
                                ' warning fires when the code is missing from m_KazeiUri or is set
                                ' to not used. The loop stops at the first match.
                                If m_KazeiUri(liw).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                                    bNg = True
                                End If
                                Exit For
                            End If
                        Next
                        If bNg = False Then
                            ' This warning points at the product code cell, while the two tax
                            ' errors below point at Fld(30).
                            PO_ErrRow = JDanOffset + m_SpdInfo.Fld(4).Dan
                            PO_ErrCol = m_SpdInfo.Fld(4).Retu
                            'ShowDialog Start
                            Me.Enabled = True
                            HideEditor(False)
                            spd1.Focus()
                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                            liRet = MessageBox.Show("課税区分が「使用しない」に設定されています。" & vbCrLf & vbCrLf & "このまま続行してもよろしいですか？" _
                                                    , C_GAMEN_NAME _
                                                    , MessageBoxButtons.YesNo _
                                                    , MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            PO_ErrMsg = ""
                            If (liRet = Windows.Forms.DialogResult.No) Then
                                'Err
                                Exit Function
                            Else
                                'Continue
                                PO_ErrRow = -1
                                PO_ErrCol = -1
                                'ShowDialog End
                            End If
                        End If

                        ' sNg1 stays empty when the code is not in m_KazeiUri. No string is less
                        ' than an empty string, so this check then never fires.
                        If txtDenYmd.Text < sNg1 Then
                            ' Example: a start date later than the slip date blocks the save and
                            ' shows that start date. A slip dated on the start date itself passes.
                            PO_ErrRow = JDanOffset + m_SpdInfo.Fld(30).Dan
                            PO_ErrCol = m_SpdInfo.Fld(30).Retu
                            PO_ErrMsg = "指定した税区分の施工日(" & Com06.Com06_DayFmt(sNg1) & ")より売上日が古い日付になっているため、登録できません。"
                            Exit Function
                        End If

                        ' With no tax calculation for the target, any nonzero tax rate on a line
                        ' is blocked.
                        If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi AndAlso
                           m_UriNew.Bd(li_i).ZEIRIT <> 0 Then
                            ' This check, like the two tax checks above, runs only for lines that
                            ' have a tax class code. A line with a blank KAZEI_CD skips all three.
                            PO_ErrRow = JDanOffset + m_SpdInfo.Fld(30).Dan
                            PO_ErrCol = m_SpdInfo.Fld(30).Retu
                            PO_ErrMsg = "税処理区分が「税計算なし」の場合は課税対象の税区分を登録できません。"
                            Exit Function
                        End If
                    End If

                    '在庫チェック
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso Trim(m_UriNew.Bd(li_i).SOUKO_CD) <> "" Then
                        ' A CHECK_ZAIKO setting of Nasi turns off both the lot check and the plain
                        ' stock check. The enclosing test already requires warehouses in use and a
                        ' warehouse on the line.
                        If gunyCHECK_ZAIKO <> FKDef.genmCheck3Type.Nasi Then
                            Select Case Trim(m_UriNew.Bd(li_i).DENKU_CD)
                                ' These are the same six classes as in the warehouse and lot
                                ' rules. Every other class jumps past the whole stock block.
                                Case "510", "520", "530", "511", "521", "531"
                                    'OK
                                Case Else
                                    ' Slip classes outside this list skip every stock check, the
                                    ' lot check included. The jump lands after the warehouse
                                    ' block.
                                    GoTo ZAIKO_END '↓↓↓↓↓↓↓GOTO
                            End Select

                            If m_UriNew.Bd(li_i).Hin_LOT_FL = FKDef.genmLotFl.Lot Then
                                ' Lot-managed products are checked first by warehouse, product and
                                ' LOT_RENBAN. The result decides whether the plain check below
                                ' also runs.
                                liRet = ZaikoCheckLot(m_UriNew.Bd(li_i).SOUKO_CD, m_UriNew.Bd(li_i).SOUKO_RM, m_UriNew.Bd(li_i).HIN_CD, m_UriNew.Bd(li_i).LOT_RENBAN, PO_ErrMsg)
                                Select Case liRet
                                    Case Com01Def.Com01Err.Ok
                                    ' 100 and 200 are the results that the Warning setting lets
                                    ' the user accept. When the setting is not Warning, they block
                                    ' like any other nonzero result. The message text comes from
                                    ' ZaikoCheckLot through PO_ErrMsg.
                                    Case 100, 200
                                        ' With the Warning setting, ZaikoCheckLot's message is
                                        ' shown with a continue question. Any other setting
                                        ' reaching here is neither Nasi nor Warning, so it blocks
                                        ' with the message as it stands.
                                        If gunyCHECK_ZAIKO = FKDef.genmCheck3Type.Warning Then
                                            PO_ErrRow = JDanOffset + m_SpdInfo.Fld(4).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(4).Retu

                                            'ShowDialog Start
                                            Me.Enabled = True
                                            HideEditor(False)
                                            spd1.Focus()
                                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                            liRet = MessageBox.Show(PO_ErrMsg & vbCrLf & vbCrLf _
                                                                 & "このまま続行してもよろしいですか？" _
                                                            , C_GAMEN_NAME _
                                                            , MessageBoxButtons.YesNo _
                                                            , MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                            Me.Enabled = False
                                            PO_ErrMsg = ""
                                            If (liRet = Windows.Forms.DialogResult.No) Then
                                                'Err
                                                Exit Function
                                            Else
                                                'Continue
                                                PO_ErrRow = -1
                                                PO_ErrCol = -1
                                                ' This jumps to the label directly below, so an
                                                ' accepted lot warning still goes on to the plain
                                                ' check.
                                                GoTo ZAIKO_OK
                                                'ShowDialog End
                                            End If
                                        Else
                                            PO_ErrRow = JDanOffset + m_SpdInfo.Fld(4).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(4).Retu
                                            Exit Function
                                        End If
                                    ' Results other than OK, 100 and 200 block with no dialog, and
                                    ' the message stays as ZaikoCheckLot set it.
                                    Case Else
                                        PO_ErrRow = JDanOffset + m_SpdInfo.Fld(4).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(4).Retu
                                        Exit Function
                                End Select
                            Else
                                'LOT管理でない
                            End If

ZAIKO_OK:
                            'LOT管理の商品については、施設優先LOTのみに在庫がある場合
                            'があるため、それのチェックを継ぐ必要あり
                            'かつ、上のLOT管理しないの商品のチェックを行っておく必要あり
                            If m_UriNew.Bd(li_i).Hin_LOT_FL <> FKDef.genmLotFl.Lot OrElse gunyURI_PRIORITY_YUKOZAIKO <> 0 Then
                                ' For a product that is not lot-managed, this is the only stock
                                ' check. For a lot-managed product, it runs only when
                                ' gunyURI_PRIORITY_YUKOZAIKO is nonzero, and only after the lot
                                ' check passed or was accepted. With that setting at zero, the lot
                                ' check alone decides.
                                liRet = ZaikoCheck(m_UriNew.Bd(li_i).SOUKO_CD, m_UriNew.Bd(li_i).SOUKO_RM, m_UriNew.Bd(li_i).HIN_CD, PO_ErrMsg)
                                Select Case liRet
                                    Case Com01Def.Com01Err.Ok
                                    Case 100, 200
                                        ' Handled the same way as the lot result: the Warning
                                        ' setting asks, and any other active setting blocks.
                                        If gunyCHECK_ZAIKO = FKDef.genmCheck3Type.Warning Then
                                            PO_ErrRow = JDanOffset + m_SpdInfo.Fld(4).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(4).Retu
                                            'ShowDialog Start
                                            Me.Enabled = True
                                            HideEditor(False)
                                            spd1.Focus()
                                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                            liRet = MessageBox.Show(PO_ErrMsg & vbCrLf & vbCrLf _
                                                                 & "このまま続行してもよろしいですか？" _
                                                            , C_GAMEN_NAME _
                                                            , MessageBoxButtons.YesNo _
                                                            , MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                            Me.Enabled = False
                                            PO_ErrMsg = ""
                                            If (liRet = Windows.Forms.DialogResult.No) Then
                                                'Err
                                                Exit Function
                                            Else
                                                'Continue
                                                PO_ErrRow = -1
                                                PO_ErrCol = -1
                                                'ShowDialog End
                                            End If
                                        Else
                                            PO_ErrRow = JDanOffset + m_SpdInfo.Fld(4).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(4).Retu
                                            Exit Function
                                        End If
                                    ' Results other than OK, 100 and 200 block with no dialog, and
                                    ' the message stays as ZaikoCheck set it.
                                    Case Else
                                        PO_ErrRow = JDanOffset + m_SpdInfo.Fld(4).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(4).Retu
                                        Exit Function
                                End Select
                            End If
                        Else
                            'チェックしない
                        End If

                        'OK
                    End If
' Reached both by the GoTo and by normal flow. The sign and cost checks below therefore run for
' every non-deleted line, whether or not its stock was checked.
ZAIKO_END:
                    '   ↑↑↑↑↑↑↑↑在庫チェック


                    '伝区ごとの符号チェック（符号が合わない場合はWarningにて処理）
                    If liDenkuIdx >= 0 Then
                        ' bNg is cleared here because the tax class search above may have left it
                        ' True. This block runs only when FK07_GetDenkuIdx returned an index of
                        ' zero or more.
                        bNg = False
                        ' SUR_FUGO, TANKA_FUGO and KNG_FUGO hold the expected sign: 1 for
                        ' positive, -1 for negative, and any other value for zero. A value of zero
                        ' on an editable field still breaks the "+" or "-" rules, and any nonzero
                        ' value breaks the "0" rule.
                        Select Case m_Denku(liDenkuIdx).SUR_FUGO
                            ' Example: SUR_FUGO is 1, the quantity cell is editable and JUR is -5,
                            ' so the line breaks the rule and the dialog later says the quantity
                            ' should be "+". A JUR of 0 passes this test.
                            Case 1
                                sNg1 = "+"
                                If bJ AndAlso
                                   m_UriNew.Bd(li_i).JUR < 0 Then
                                    bNg = True
                                End If
                                If bT AndAlso
                                   m_UriNew.Bd(li_i).SUR < 0 Then
                                    bNg = True
                                End If
                            Case -1
                                sNg1 = "-"
                                If bJ AndAlso
                                   m_UriNew.Bd(li_i).JUR > 0 Then
                                    bNg = True
                                End If
                                If bT AndAlso
                                   m_UriNew.Bd(li_i).SUR > 0 Then
                                    bNg = True
                                End If
                            Case Else
                                sNg1 = "0"
                                If bJ AndAlso
                                   m_UriNew.Bd(li_i).JUR <> 0 Then
                                    bNg = True
                                End If
                                If bT AndAlso
                                   m_UriNew.Bd(li_i).SUR <> 0 Then
                                    bNg = True
                                End If
                        End Select
                        ' Price signs follow the same pattern, with GENTANKA tied to bG and TANKA
                        ' tied to bK. This sets sNg2 for the price part of the dialog.
                        Select Case m_Denku(liDenkuIdx).TANKA_FUGO
                            Case 1
                                sNg2 = "+"
                                If bG AndAlso
                                   m_UriNew.Bd(li_i).GENTANKA < 0 Then
                                    bNg = True
                                End If
                                If bK AndAlso
                                   m_UriNew.Bd(li_i).TANKA < 0 Then
                                    bNg = True
                                End If
                            Case -1
                                sNg2 = "-"
                                If bG AndAlso
                                   m_UriNew.Bd(li_i).GENTANKA > 0 Then
                                    bNg = True
                                End If
                                If bK AndAlso
                                   m_UriNew.Bd(li_i).TANKA > 0 Then
                                    bNg = True
                                End If
                            Case Else
                                sNg2 = "0"
                                If bG AndAlso
                                   m_UriNew.Bd(li_i).GENTANKA <> 0 Then
                                    bNg = True
                                End If
                                If bK AndAlso
                                   m_UriNew.Bd(li_i).TANKA <> 0 Then
                                    bNg = True
                                End If
                        End Select
                        ' If either the quantity sign or the price sign is 0, no product can be
                        ' formed. KNG_FUGO then states the expected amount sign directly.
                        If (m_Denku(liDenkuIdx).SUR_FUGO = 0 OrElse
                            m_Denku(liDenkuIdx).TANKA_FUGO = 0) Then
                            ' Example: with SUR_FUGO 0 and KNG_FUGO -1, an editable KIN of 300
                            ' breaks the rule, while a KIN of -300 or 0 passes.
                            Select Case m_Denku(liDenkuIdx).KNG_FUGO
                                Case 1
                                    sNg3 = "+"
                                    If bGK AndAlso
                                       m_UriNew.Bd(li_i).GEN_ZEIOFF_MOTO < 0 Then
                                        bNg = True
                                    End If
                                    If bKin AndAlso
                                       m_UriNew.Bd(li_i).KIN < 0 Then
                                        bNg = True
                                    End If

                                Case -1
                                    sNg3 = "-"
                                    If bGK AndAlso
                                       m_UriNew.Bd(li_i).GEN_ZEIOFF_MOTO > 0 Then
                                        bNg = True
                                    End If
                                    If bKin AndAlso
                                       m_UriNew.Bd(li_i).KIN > 0 Then
                                        bNg = True
                                    End If
                                Case Else
                                    sNg3 = "0"
                                    If bGK AndAlso
                                       m_UriNew.Bd(li_i).GEN_ZEIOFF_MOTO <> 0 Then
                                        bNg = True
                                    End If
                                    If bKin AndAlso
                                       m_UriNew.Bd(li_i).KIN <> 0 Then
                                        bNg = True
                                    End If
                            End Select
                        Else
                            If m_Denku(liDenkuIdx).KNG_FUGO = -1 _
                                OrElse m_Denku(liDenkuIdx).KNG_FUGO = 1 Then
                                ' Both expected signs are nonzero here, so the expected amount
                                ' sign is their product. Example: -1 × -1 = 1 gives "+", and 1 ×
                                ' -1 = -1 gives "-". KNG_FUGO only decides whether amounts are
                                ' checked at all. When it is neither 1 nor -1, amounts must be
                                ' zero.
                                If m_Denku(liDenkuIdx).SUR_FUGO * m_Denku(liDenkuIdx).TANKA_FUGO = 1 Then
                                    sNg3 = "+"
                                    If bGK AndAlso
                                       m_UriNew.Bd(li_i).GEN_ZEIOFF_MOTO < 0 Then
                                        bNg = True
                                    End If
                                    If bKin AndAlso
                                       m_UriNew.Bd(li_i).KIN < 0 Then
                                        bNg = True
                                    End If
                                Else
                                    sNg3 = "-"
                                    If bGK AndAlso
                                       m_UriNew.Bd(li_i).GEN_ZEIOFF_MOTO > 0 Then
                                        bNg = True
                                    End If
                                    If bKin AndAlso
                                       m_UriNew.Bd(li_i).KIN > 0 Then
                                        bNg = True
                                    End If
                                End If
                            Else
                                ' Example: SUR_FUGO 1, TANKA_FUGO -1 and KNG_FUGO 0 require both
                                ' editable amounts to be zero, even though the product of the two
                                ' signs is -1.
                                sNg3 = "0"
                                If bGK AndAlso
                                   m_UriNew.Bd(li_i).GEN_ZEIOFF_MOTO <> 0 Then
                                    bNg = True
                                End If
                                If bKin AndAlso
                                   m_UriNew.Bd(li_i).KIN <> 0 Then
                                    bNg = True
                                End If
                            End If
                        End If
                        ' All sign breaks on one line are reported together in a single dialog,
                        ' which points at the slip class cell.
                        If bNg Then
                            ' The dialog points at Fld(3), the slip class cell, rather than at any
                            ' of the cells that broke the rule.
                            PO_ErrRow = JDanOffset + m_SpdInfo.Fld(3).Dan
                            PO_ErrCol = m_SpdInfo.Fld(3).Retu
                            'ShowDialog Start
                            Me.Enabled = True
                            HideEditor(False)
                            spd1.Focus()
                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                            ' The dialog lists all three expected signs and the line's LINE_NO, so
                            ' the user can find the line even though only the class cell is shown.
                            liRet = MessageBox.Show("伝区が " _
                                                   & m_Denku(liDenkuIdx).DENKU_RM & " の場合、通常は" & vbCrLf & vbCrLf _
                                                   & "   重量･数量＝ " & sNg1 _
                                                   & " 、単価･原単価＝ " & sNg2 _
                                                   & " 、金額･原価＝ " & sNg3 & vbCrLf & vbCrLf _
                                                   & "で入力しておく必要があります。（行No＝" & m_UriNew.Bd(li_i).LINE_NO & "）" & vbCrLf _
                                                   & "このまま続行してもよろしいですか？" _
                                , C_GAMEN_NAME _
                                , MessageBoxButtons.YesNo _
                                , MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            ' Unlike the other dialogs, PO_ErrMsg is cleared inside each branch
                            ' rather than before the test. The outcome is the same.
                            If (liRet = Windows.Forms.DialogResult.No) Then
                                'Err
                                PO_ErrMsg = ""
                                Exit Function
                            Else
                                'Continue
                                PO_ErrRow = -1
                                PO_ErrCol = -1
                                PO_ErrMsg = ""
                                'ShowDialog End
                            End If
                        End If
                    End If

                    Select Case Trim(m_UriNew.Bd(li_i).DENKU_CD)
                        ' Only these three classes, a subset of the six above, compare cost with
                        ' amount. The check is off when gunyCHECK_GENKAWARE is Nasi.
                        Case "510", "520", "530"
                            '売上原価 <= 金額(売上金額)
                            If gunyCHECK_GENKAWARE <> FKDef.genmCheck3Type.Nasi AndAlso m_UriNew.Bd(li_i).GEN_ZEIOFF > m_UriNew.Bd(li_i).KIN Then
                                ' The test uses GEN_ZEIOFF, not the GEN_ZEIOFF_MOTO checked for
                                ' sign above. Example: a cost of 1,200 against an amount of 1,000
                                ' trips it, and equal values pass.
                                If gunyCHECK_GENKAWARE = FKDef.genmCheck3Type.Warning Then
                                    ' Points at Fld(23), the same cell whose editability set bGK.
                                    PO_ErrRow = JDanOffset + m_SpdInfo.Fld(23).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(23).Retu
                                    'ShowDialog Start
                                    Me.Enabled = True
                                    HideEditor(False)
                                    spd1.Focus()
                                    ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                    liRet = MessageBox.Show("売上原価が売上金額を超えています。（行No＝" & m_UriNew.Bd(li_i).LINE_NO & "）" & vbCrLf & "このまま続行してもよろしいですか？" _
                                                , C_GAMEN_NAME _
                                                , MessageBoxButtons.YesNo _
                                                , MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    Me.Enabled = False
                                    PO_ErrMsg = ""
                                    If (liRet = Windows.Forms.DialogResult.No) Then
                                        'Err
                                        Exit Function
                                    Else
                                        'Continue
                                        PO_ErrRow = -1
                                        PO_ErrCol = -1
                                        'ShowDialog End
                                    End If
                                Else
                                    ' Any active setting other than Warning blocks, with a message
                                    ' that names the line's LINE_NO.
                                    PO_ErrRow = JDanOffset + m_SpdInfo.Fld(23).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(23).Retu
                                    PO_ErrMsg = "売上原価が売上金額を超えています。（行No＝" & m_UriNew.Bd(li_i).LINE_NO & "）"
                                    Exit Function
                                End If
                            End If
                        Case Else
                    End Select

                End If
            Next li_i

            '売上明細が消されてしまっていないか
            If (m_BdTotal.LineCnt = 0) Then
                ' The count is read from m_BdTotal, not from m_UriNew.Bd, and a count of zero is a
                ' hard error with no dialog.
                PO_ErrRow = 0 + m_SpdInfo.Fld(4).Dan
                ' PO_ErrRow uses offset 0, which is the first detail line.
                PO_ErrCol = m_SpdInfo.Fld(4).Retu
                PO_ErrMsg = "明細を1行以上入力して下さい。"
                Exit Function
            End If

            '売上明細が200行を超えていないか
            If (m_BdTotal.LineCnt > 200) Then
                ' This points at the last line's slip class cell. Example: 5 lines with DanSuu = 2
                ' give row 8 + Fld(3).Dan.
                PO_ErrRow = (m_UriNew.Bd.Count - 1) * m_SpdInfo.DanSuu + m_SpdInfo.Fld(3).Dan
                PO_ErrCol = m_SpdInfo.Fld(3).Retu
                ' The limit of 200 appears both in the test and in this message, so changing it
                ' means changing both.
                PO_ErrMsg = "明細が" & CStr(200) & "行を超えています。"
                Exit Function
            End If
            ' The credit check runs only when the customer has a credit day set, the check setting
            ' is not Off, and the target's payment flag is Kake or Mae.
            If (m_Seqsk.YSN_T_DAY.Trim <> "" _
                 OrElse m_Seqsk.YSN_R_DAY.Trim <> "") Then
                ' A setting of Nasi turns the credit check off. Warning asks the user, and any
                ' other setting blocks.
                If (FK01.gunyCHECK_YOSINGAKU <> FKDef.genmCheck3Type.Nasi) Then
                    If (m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Kake OrElse
                        m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Mae) Then
                        Dim sYmd As String = ""
                        Dim typSeqsk As New FK20.typFK20Saiken
                        ' The balances, the limit and the limit day read below all come from
                        ' typSeqsk after this call. sYmd is copied before liRet is examined.
                        liRet = GetSaikenInfo(False, typSeqsk)
                        sYmd = typSeqsk.YsnLimDay
                        Select Case (liRet)
                            ' No receivables data means there is nothing to check. Any result
                            ' other than Inv or Ok stops the check.
                            Case Com01Def.Com01Err.Inv
                            ' On Ok, the chosen balance is compared with YsnLimGak.
                            Case Com01Def.Com01Err.Ok

                                ' The Sum setting compares the net receivables total with the
                                ' limit; any other setting compares the trade receivables. A
                                ' balance equal to the limit passes.
                                If FK01.gunyJYU_YOSHIN_CHECK = FKDef.genmKyokaKbn.Ari Then
                                    '与信チェックに合計額を用いる（純売掛債権額）
                                    If typSeqsk.JunUrikkSaiken <= typSeqsk.YsnLimGak Then
                                        '限度額以内: OK
                                    Else
                                        ' The message starts with the "current" wording when no
                                        ' limit day is set, and otherwise with that day formatted
                                        ' with slashes. The "#,##0" format adds thousands
                                        ' separators, so 1234567 shows as 1,234,567.
                                        Dim s1 As String = ""
                                        If (sYmd.Trim = "") Then
                                            s1 = "現在の"
                                        Else
                                            s1 = Com06.ToYMDFormat(sYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " までの"
                                        End If
                                        s1 = s1 & "登録済み伝票の純売掛債権額は" & vbCrLf _
                                                    & Format(typSeqsk.JunUrikkSaiken, "#,##0") & "円です。"
                                        If FK01.gunyCHECK_YOSINGAKU = FKDef.genmCheck3Type.Warning Then
                                            If MessageBox.Show(s1 & vbCrLf _
                                                                & vbCrLf & "純売掛債権が与信限度額を超えています。" & vbCrLf & "このまま続行してもよろしいですか？" _
                                                                , C_GAMEN_NAME _
                                                                , MessageBoxButtons.YesNo _
                                                                , MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                                                ' Declining the warning returns failure with
                                                ' PO_ErrMsg empty, because the dialog has already
                                                ' been shown.
                                                Exit Function
                                            Else
                                                'OK
                                            End If
                                        Else
                                            ' The Error setting blocks the save and returns the
                                            ' message, which tells the user to raise the limit in
                                            ' customer registration.
                                            PO_ErrMsg = s1 & vbCrLf _
                                                    & vbCrLf & "純売掛債権が与信限度額を超えていますので登録できません。" & vbCrLf _
                                                    & "この画面を一旦終了し、[メニュー]→[得意先登録]で与信限度額を増額して下さい。"
                                            ' The Error-level failure returns with only PO_ErrMsg
                                            ' set. No focus control and no grid cell are set.
                                            Exit Function
                                        End If
                                    End If
                                Else
                                    '与信チェックに合計額を用いない（営業債権額）
                                    If typSeqsk.EigyoSaiken <= typSeqsk.YsnLimGak Then
                                        '限度額以内: OK
                                    Else
                                        ' Built the same way as in the net receivables branch, but
                                        ' this branch reads typSeqsk.YsnLimDay directly. sYmd
                                        ' holds the same value, so both branches show the same
                                        ' date.
                                        Dim s1 As String = ""
                                        If (typSeqsk.YsnLimDay.Trim = "") Then
                                            s1 = "現在の"
                                        Else
                                            s1 = Com06.ToYMDFormat(typSeqsk.YsnLimDay, Com06.FORMAT_DATE_TYPE.SLASH_YMD) _
                                                        & " までの"
                                        End If
                                        s1 = s1 & "登録済み伝票の営業債権額は" & vbCrLf _
                                                    & Format(typSeqsk.EigyoSaiken, "#,##0") & "円です。"
                                        If FK01.gunyCHECK_YOSINGAKU = FKDef.genmCheck3Type.Warning Then
                                            If MessageBox.Show(s1 & vbCrLf _
                                                       & vbCrLf & "営業債権額が与信限度額を超えています。" & vbCrLf & "このまま続行してもよろしいですか？" _
                                                       , C_GAMEN_NAME _
                                                       , MessageBoxButtons.YesNo _
                                                       , MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                                                ' Declining returns failure with no new message, as
                                                ' in the other branch.
                                                Exit Function
                                            Else
                                                'OK
                                            End If
                                        Else
                                            PO_ErrMsg = s1 & vbCrLf _
                                                    & vbCrLf & "営業債権額が与信限度額を超えていますので登録できません。" & vbCrLf _
                                                    & "この画面を一旦終了し、[メニュー]→[得意先登録]で与信限度額を増額して下さい。"
                                            Exit Function
                                        End If
                                    End If
                                End If
                            Case Else
                                ' Any result other than Inv or Ok returns at once. GetSaikenInfo
                                ' was not handed PO_ErrMsg, so no new message is set on this path.
                                Exit Function
                        End Select
                    End If
                End If
            End If


            ' Only a run that passes every check, or has every warning accepted, reaches this
            ' assignment.
            ErrCheck_2 = Com01Def.Com01Err.Ok
        Catch ex As Exception
            ' A new StackTrace taken here has this method as frame 0. The message therefore names
            ' this class and ErrCheck_2 after the exception text.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            ' ReflectedType.ToString gives the full type name, so the caller sees the exception
            ' text, a blank line, the class name and the method name. The return value stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
        End Try

    End Function

#End Region

End Class
