' Validates a quotation entry before it is saved: header fields first, then each detail row not
' flagged for deletion, then the overall line count. Every check works on form-level state:
' m_MitNew for the rows being saved, m_SpdInfo to turn a row and field into a grid cell,
' m_DenkuMit and m_KazeiUri as lookup tables, and the spd1_Main grid for cell editability. The
' first failing check leaves through Exit Try with -255 and fills the ByRef outputs so the caller
' can focus a control or a grid cell and show the message. Some row checks show a Yes/No dialog,
' and answering Yes lets the checking go on.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win

Partial Public Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

    '================================================================================
    'ErrCheck (Mode=Add/Edit)
    '　処理概要：全体のエラーチェック
    '　引数　　：PO_FocusCtl	- (O)エラー時フォーカスコントロール
    '　　　　　：PO_ErrRow	- (O)エラー時アクティブ行
    '　　　　　：PO_ErrCol	- (O)エラー時アクティブ列
    '　　　　　：PO_ErrMsg	- (0)エラーメッセージ
    '　戻り値　：0	 - 設定(変更)対象がある場合
    '　　　　　：-255 - エラー時
    '================================================================================
    Private Function ErrCheck_2(ByRef PO_FocusCtl As Control, ByRef PO_ErrRow As Integer, ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim strBuf As String
        Dim intBuf As Integer
        ' Receives the result of the duplicate quotation number lookup; only the status code
        ' returned with it is used.
        Dim lstMitHd As New List(Of CLS_D01_Mit.gtypMitHd)	'見積ヘッダ情報配列

        ' Index into m_MitNew.Bd; the grid line it maps to is held separately because each row
        ' spans several grid lines.
        Dim lngMitRow As Integer	'見積部の行位置
        Dim lngMitLine As Integer	'見積部の部内行位置

        ' Position of the row's DENKU_CD in m_DenkuMit, or a negative value that skips the sign
        ' checks below.
        Dim intDenkuIdx As Integer
        ' These six flags hold the GetCellState_Editable result for one cell each, taken per row;
        ' a sign check only applies to a value when its flag is True.
        Dim blnCellReadOnly_FR_SUR As Boolean
        Dim blnCellReadOnly_FR_TANKA As Boolean
        Dim blnCellReadOnly_GEN_ZEIOFF As Boolean
        Dim blnCellReadOnly_TANKA As Boolean
        Dim blnCellReadOnly_GENTANKA As Boolean
        Dim blnCellReadOnly_KIN As Boolean
        ' Collects every sign mismatch in a row so that one dialog covers all of them.
        Dim bln_FR_SUR_And_TANKA_Err As Boolean
        ' Sign texts ("+", "-", "0") are built here only to be shown in the mismatch dialog.
        Dim strSUR_Fugo As String '数量フィールド符号
        Dim strTANKA_Fugo As String '単価フィールド符号
        Dim strKIN_Fugo As String   '金額フィールド符号

        ' Starts as failure, so every Exit Try and the Catch return -255; only the end of the Try
        ' block sets 0.
        ErrCheck_2 = -255

        Try
            ' Clears the outputs so that a caller can tell a message-only failure, a control
            ' failure and a cell failure apart (-1 means no cell).
            PO_FocusCtl = Nothing : PO_ErrRow = -1 : PO_ErrCol = -1 : PO_ErrMsg = ""

            ' Called before any check and given the message slot; its return value is not
            ' inspected.
            FK01_GetUnyoInfoComm(PO_ErrMsg)


            If Trim(txtTokskNm1.Text) = "" Then
                PO_FocusCtl = txtTokskNm1 : PO_ErrMsg = "得意先名を入力して下さい。"
                Exit Try
            End If

            ' Only a new entry with manual numbering needs the typed number checked against stored
            ' quotations.
            If m_Mode = MyMode.Add_2 Then
                If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                    If txtMitNo.Text = "" Then
                        PO_FocusCtl = txtMitNo : PO_ErrMsg = "見積Noを入力して下さい。"
                        Exit Try
                    End If

                    ' Narrows the search to a single number by setting the From and To bounds to
                    ' the same text.
                    With m_clsMit.m_Joken	'共通条件
                        .Initialize()

                        .MitNo_Fr = txtMitNo.Text : .MitNo_To = txtMitNo.Text
                    End With

                    ' Status 0 means the number exists, 15 means it does not, and any other value
                    ' is a failure whose message is written to PO_ErrMsg by the call.
                    intBuf = m_clsMit.GetDenpyoLst(lstMitHd, PO_ErrMsg, True)
                    Select Case intBuf
                        Case 0 '該当データあり
                            ' The default button is No, so pressing Enter does not overwrite an
                            ' existing number; No returns -255 with focus set and no message.
                            If MessageBox.Show("入力された見積Noは既に存在していますが、" _
                                               & vbCrLf & "この見積Noで新規伝票の登録を続行しますか？", Me.C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Else
                                PO_FocusCtl = txtMitNo
                                Exit Try
                            End If
                        ' 15 is the only result that continues without asking the user.
                        Case 15	'該当データなければOK
                        Case Else
                            Exit Try
                    End Select
                End If
            End If

            ' For edit and delete, the date stored before the change must also be inside the
            ' allowed entry range, or the saved record cannot be touched.
            If m_Mode = MyMode.Edit_2 OrElse m_Mode = MyMode.Delete_2 Then
                ' An empty bound is skipped. Dates are compared as text, so the order is right
                ' only when both sides use the same fixed-width digit layout.
                If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso gunyINP_MIN_YMD_JYUHTU > m_MitOld.DEN_YMD Then
                    PO_FocusCtl = txtDenYmd : PO_ErrMsg = "変更前データの見積日が受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、変更・削除できません"
                    Exit Try
                End If
                If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso m_MitOld.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                    PO_FocusCtl = txtDenYmd : PO_ErrMsg = "変更前データの見積日が受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、変更・削除できません"
                    Exit Try
                End If
            End If

            If txtDenYmd.Value.HasValue = False Then
                PO_FocusCtl = txtDenYmd : PO_ErrMsg = "見積日を入力して下さい。"
                Exit Try
            Else
                ' Same text comparison as above, now against the date typed on the form.
                If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso gunyINP_MIN_YMD_JYUHTU > txtDenYmd.Text Then
                    PO_FocusCtl = txtDenYmd : PO_ErrMsg = "見積日には、受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If

                If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso txtDenYmd.Text > gunyINP_MAX_YMD_JYUHTU Then
                    PO_FocusCtl = txtDenYmd : PO_ErrMsg = "見積日には、受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If
            If Trim(txtTanCd.Text) = "" Then
                PO_FocusCtl = txtTanCd : PO_ErrMsg = "担当者を入力して下さい。"
                Exit Try
            End If

            ' Rows are walked in order and the first hard error stops the loop, so the message
            ' always refers to the earliest bad row.
            For lngMitRow = 0 To m_MitNew.Bd.Count - 1
                lngMitLine = (lngMitRow * m_SpdInfo.DanSuu)
                ' Rows flagged for deletion skip every row check.
                If m_MitNew.Bd(lngMitRow).DelChk = False Then
                    intDenkuIdx = FK07_GetDenkuIdx(m_DenkuMit, m_MitNew.Bd(lngMitRow).DENKU_CD)
                    With m_SpdInfo
                        ' Each flag reads the cell at the row's first grid line plus the field's
                        ' Dan offset, in the field's Retu column.
                        blnCellReadOnly_FR_SUR = SpdComm.GetCellState_Editable(spd1_Main, lngMitLine + .Fld(10).Dan, .Fld(10).Retu)
                        blnCellReadOnly_GENTANKA = SpdComm.GetCellState_Editable(spd1_Main, lngMitLine + .Fld(11).Dan, .Fld(11).Retu)
                        blnCellReadOnly_FR_TANKA = SpdComm.GetCellState_Editable(spd1_Main, lngMitLine + .Fld(17).Dan, .Fld(17).Retu)
                        blnCellReadOnly_TANKA = SpdComm.GetCellState_Editable(spd1_Main, lngMitLine + .Fld(19).Dan, .Fld(19).Retu)
                        blnCellReadOnly_GEN_ZEIOFF = SpdComm.GetCellState_Editable(spd1_Main, lngMitLine + .Fld(18).Dan, .Fld(18).Retu)
                        blnCellReadOnly_KIN = SpdComm.GetCellState_Editable(spd1_Main, lngMitLine + .Fld(20).Dan, .Fld(20).Retu)
                    End With

                    ' Only these three codes require a product code; other codes may leave it
                    ' empty.
                    Select Case Trim(m_MitNew.Bd(lngMitRow).DENKU_CD)
                        Case "C10", "C12", "C13"  '材料、仮設、商品
                            If Trim(m_MitNew.Bd(lngMitRow).HIN_CD) = "" Then
                                With m_SpdInfo.Fld(4)
                                    PO_ErrRow = lngMitLine + .Dan : PO_ErrCol = .Retu
                                    PO_ErrMsg = "商品コードを入力して下さい。"
                                End With
                                Exit Try
                            End If
                    End Select

                    If m_MitNew.Bd(lngMitRow).HIN_CD.Trim <> "" Then
                        ' Any non-zero result fails at the product code cell; 15 alone replaces
                        ' the message text.
                        intBuf = FK02_Search_Hin(m_MitNew.Bd(lngMitRow).HIN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)	'商品コード存在チェック
                        If intBuf <> 0 Then	'なし・エラー
                            With m_SpdInfo.Fld(4)
                                PO_ErrRow = lngMitLine + .Dan : PO_ErrCol = .Retu
                                If intBuf = 15 Then	'ひとの変更などでなくなってたら、メッセージ変える
                                    PO_ErrMsg = "この商品コードは他の端末により割り込み削除されました。"
                                End If
                            End With

                            Exit Try
                        End If

                        ' gusrFK02_Hin is read right after the search, so this check relies on the
                        ' call above having filled it for this code.
                        If gusrFK02_Hin.SYOKEIHI_FL = 1 Then
                            With m_SpdInfo.Fld(4)
                                PO_ErrRow = lngMitLine + .Dan : PO_ErrCol = .Retu
                                PO_ErrMsg = "この商品コードは仕入経費用商品のため、見積・受注・売上伝票では入力できません。"
                            End With
                            Exit Try
                        End If
                    End If

                    If m_MitNew.Bd(lngMitRow).KAZEI_CD <> "" Then
                        Dim bKazeiUse As Boolean = False
                        Dim strSekou As String = ""
                        ' Stops at the first matching tax code. A code with no match leaves
                        ' bKazeiUse False and is treated as not in use.
                        For K As Integer = 0 To m_KazeiUri.Length - 1
                            If m_MitNew.Bd(lngMitRow).KAZEI_CD = m_KazeiUri(K).KAZEI Then
                                strSekou = m_KazeiUri(K).MinSEKOU
                                If m_KazeiUri(K).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                                    bKazeiUse = True
                                End If
                                Exit For
                            End If
                        Next

                        If bKazeiUse = False Then
                            With m_SpdInfo.Fld(4)
                                PO_ErrRow = lngMitLine + .Dan : PO_ErrCol = .Retu
                                ' The form is enabled for the dialog and the editor opened on the
                                ' cell so the user sees which row is meant, then the form is
                                ' disabled again.
                                Me.Enabled = True
                                HideEditor(False)
                                spd1.Focus()
                                ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                intBuf = MessageBox.Show("課税区分が「使用しない」に設定されています。" _
                                                     & vbCrLf & vbCrLf & "このまま続行してもよろしいですか？", C_GAMEN_NAME, _
                                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                Me.Enabled = False
                                PO_ErrMsg = ""
                                ' Yes clears the cell position so the row goes on to the next
                                ' checks; No returns -255 with a cell but no message.
                                If intBuf = DialogResult.Yes Then
                                    PO_ErrRow = -1 : PO_ErrCol = -1
                                Else
                                    Exit Try
                                End If
                            End With
                        End If

                        ' A tax code whose start date (MinSEKOU) is after the quotation date is a
                        ' hard error, again by text comparison.
                        If txtDenYmd.Text < strSekou Then
                            With m_SpdInfo.Fld(24)
                                PO_ErrRow = lngMitLine + .Dan : PO_ErrCol = .Retu
                                PO_ErrMsg = "指定した税区分の施工日(" & Com06_DayFmt(strSekou) & ")より見積日が古い日付になっているため、登録できません。"
                            End With
                            Exit Try
                        End If

                        ' With no tax calculation for the target, any row with a non-zero rate is
                        ' rejected.
                        If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi AndAlso m_MitNew.Bd(lngMitRow).ZEIRIT <> 0 Then
                            With m_SpdInfo.Fld(24)
                                PO_ErrRow = lngMitLine + .Dan : PO_ErrCol = .Retu
                                PO_ErrMsg = "税処理区分が「税計算なし」の場合は課税対象の税区分を登録できません。"
                            End With
                            Exit Try
                        End If
                    End If

                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        If Trim(m_MitNew.Bd(lngMitRow).SOUKO_CD) <> "" Then
                        End If
                    End If

                    ' A code missing from m_DenkuMit skips all sign checks for the row.
                    If intDenkuIdx >= 0 Then

                        ' Reset for each row so that a mismatch in an earlier row does not carry
                        ' over.
                        bln_FR_SUR_And_TANKA_Err = False

                        ' SUR_FUGO -1 forbids positive values, 1 forbids negative values, and any
                        ' other value forbids non-zero values.
                        Select Case m_DenkuMit(intDenkuIdx).SUR_FUGO	'数量
                            Case -1 : strSUR_Fugo = "-"
                                If blnCellReadOnly_FR_SUR = True AndAlso m_MitNew.Bd(lngMitRow).CASE_SUR > 0 Then bln_FR_SUR_And_TANKA_Err = True
                                If blnCellReadOnly_GENTANKA = True AndAlso m_MitNew.Bd(lngMitRow).SUR > 0 Then bln_FR_SUR_And_TANKA_Err = True
                            Case 1 : strSUR_Fugo = "+"
                                If blnCellReadOnly_FR_SUR = True AndAlso m_MitNew.Bd(lngMitRow).CASE_SUR < 0 Then bln_FR_SUR_And_TANKA_Err = True
                                If blnCellReadOnly_GENTANKA = True AndAlso m_MitNew.Bd(lngMitRow).SUR < 0 Then bln_FR_SUR_And_TANKA_Err = True
                            Case Else : strSUR_Fugo = "0"
                                If blnCellReadOnly_FR_SUR = True AndAlso m_MitNew.Bd(lngMitRow).CASE_SUR <> 0 Then bln_FR_SUR_And_TANKA_Err = True
                                If blnCellReadOnly_GENTANKA = True AndAlso m_MitNew.Bd(lngMitRow).SUR <> 0 Then bln_FR_SUR_And_TANKA_Err = True
                        End Select

                        ' Unit price signs follow the same three-way rule as quantity, using
                        ' TANKA_FUGO.
                        Select Case m_DenkuMit(intDenkuIdx).TANKA_FUGO	'単価
                            Case -1 : strTANKA_Fugo = "-"
                                If blnCellReadOnly_FR_TANKA = True AndAlso m_MitNew.Bd(lngMitRow).GENTANKA > 0 Then bln_FR_SUR_And_TANKA_Err = True
                                If blnCellReadOnly_TANKA = True AndAlso m_MitNew.Bd(lngMitRow).TANKA > 0 Then bln_FR_SUR_And_TANKA_Err = True
                            Case 1 : strTANKA_Fugo = "+"
                                If blnCellReadOnly_FR_TANKA = True AndAlso m_MitNew.Bd(lngMitRow).GENTANKA < 0 Then bln_FR_SUR_And_TANKA_Err = True
                                If blnCellReadOnly_TANKA = True AndAlso m_MitNew.Bd(lngMitRow).TANKA < 0 Then bln_FR_SUR_And_TANKA_Err = True
                            Case Else : strTANKA_Fugo = "0"
                                If blnCellReadOnly_FR_TANKA = True AndAlso m_MitNew.Bd(lngMitRow).GENTANKA <> 0 Then bln_FR_SUR_And_TANKA_Err = True
                                If blnCellReadOnly_TANKA = True AndAlso m_MitNew.Bd(lngMitRow).TANKA <> 0 Then bln_FR_SUR_And_TANKA_Err = True
                        End Select

                        ' If either quantity or price is set to zero, KNG_FUGO alone gives the
                        ' expected amount sign.
                        If m_DenkuMit(intDenkuIdx).SUR_FUGO = 0 OrElse m_DenkuMit(intDenkuIdx).TANKA_FUGO = 0 Then
                            Select Case m_DenkuMit(intDenkuIdx).KNG_FUGO	'金額
                                Case -1 : strKIN_Fugo = "-"
                                    If blnCellReadOnly_GEN_ZEIOFF = True AndAlso m_MitNew.Bd(lngMitRow).GEN_ZEIOFF > 0 Then bln_FR_SUR_And_TANKA_Err = True
                                    If blnCellReadOnly_KIN = True AndAlso m_MitNew.Bd(lngMitRow).KIN > 0 Then bln_FR_SUR_And_TANKA_Err = True
                                Case 1 : strKIN_Fugo = "+"
                                    If blnCellReadOnly_GEN_ZEIOFF = True AndAlso m_MitNew.Bd(lngMitRow).GEN_ZEIOFF < 0 Then bln_FR_SUR_And_TANKA_Err = True
                                    If blnCellReadOnly_KIN = True AndAlso m_MitNew.Bd(lngMitRow).KIN < 0 Then bln_FR_SUR_And_TANKA_Err = True
                                Case Else : strKIN_Fugo = "0"
                                    If blnCellReadOnly_GEN_ZEIOFF = True AndAlso m_MitNew.Bd(lngMitRow).GEN_ZEIOFF <> 0 Then bln_FR_SUR_And_TANKA_Err = True
                                    If blnCellReadOnly_KIN = True AndAlso m_MitNew.Bd(lngMitRow).KIN <> 0 Then bln_FR_SUR_And_TANKA_Err = True
                            End Select
                        Else
                            ' Otherwise the amount sign comes from quantity times price, and
                            ' KNG_FUGO only decides whether a sign is required (-1 or 1) or the
                            ' amount must be zero.
                            Select Case m_DenkuMit(intDenkuIdx).KNG_FUGO	'金額
                                Case -1, 1
                                    ' For example, -1 × -1 = 1 expects "+", while 1 × -1 = -1
                                    ' expects "-".
                                    If m_DenkuMit(intDenkuIdx).SUR_FUGO * m_DenkuMit(intDenkuIdx).TANKA_FUGO = 1 Then
                                        strKIN_Fugo = "+"
                                        If blnCellReadOnly_GEN_ZEIOFF = True AndAlso m_MitNew.Bd(lngMitRow).GEN_ZEIOFF < 0 Then bln_FR_SUR_And_TANKA_Err = True
                                        If blnCellReadOnly_KIN = True AndAlso m_MitNew.Bd(lngMitRow).KIN < 0 Then bln_FR_SUR_And_TANKA_Err = True
                                    Else
                                        strKIN_Fugo = "-"
                                        If blnCellReadOnly_GEN_ZEIOFF = True AndAlso m_MitNew.Bd(lngMitRow).GEN_ZEIOFF > 0 Then bln_FR_SUR_And_TANKA_Err = True
                                        If blnCellReadOnly_KIN = True AndAlso m_MitNew.Bd(lngMitRow).KIN > 0 Then bln_FR_SUR_And_TANKA_Err = True
                                    End If
                                Case Else : strKIN_Fugo = "0"
                                    If blnCellReadOnly_GEN_ZEIOFF = True AndAlso m_MitNew.Bd(lngMitRow).GEN_ZEIOFF <> 0 Then bln_FR_SUR_And_TANKA_Err = True
                                    If blnCellReadOnly_KIN = True AndAlso m_MitNew.Bd(lngMitRow).KIN <> 0 Then bln_FR_SUR_And_TANKA_Err = True
                            End Select

                        End If

                        ' Any mismatch in the row leads to one confirmation, focused on field 2 of
                        ' that row.
                        If bln_FR_SUR_And_TANKA_Err = True Then
                            With m_SpdInfo.Fld(2)
                                PO_ErrRow = lngMitLine + .Dan : PO_ErrCol = .Retu
                                Me.Enabled = True
                                HideEditor(False)
                                spd1.Focus()
                                ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                ' The dialog shows the expected sign of each value and the row's
                                ' LINE_NO so the user can find the line.
                                intBuf = MessageBox.Show("伝区が " & m_DenkuMit(intDenkuIdx).DENKU_RM & " の場合、通常は" & vbCrLf & vbCrLf _
                                                            & "   数量＝ " & strSUR_Fugo & " 、単価･原単価＝ " & strTANKA_Fugo & " 、金額･原価＝ " & strKIN_Fugo & vbCrLf & vbCrLf _
                                      & "で入力しておく必要があります。（行No＝" & m_MitNew.Bd(lngMitRow).LINE_NO & "）" & vbCrLf _
                                                            & "このまま続行してもよろしいですか？", C_GAMEN_NAME, _
                                                         MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                Me.Enabled = False
                                ' Yes clears every output and continues; No returns -255 with the
                                ' cell set and an empty message.
                                If intBuf = DialogResult.Yes Then
                                    PO_ErrRow = -1 : PO_ErrCol = -1 : PO_ErrMsg = ""
                                Else
                                    PO_ErrMsg = ""
                                    Exit Try
                                End If
                            End With
                        End If

                    End If

                    ' The cost-over-amount check applies to code C10 only.
                    Select Case Trim(m_MitNew.Bd(lngMitRow).DENKU_CD)
                        Case "C10" '材料
                            ' Used as a Boolean first, so a zero setting turns the check off.
                            If gunyCHECK_GENKAWARE Then
                                If m_MitNew.Bd(lngMitRow).GEN_ZEIOFF > m_MitNew.Bd(lngMitRow).KIN Then
                                    ' Only the Warning setting asks the user; any other non-zero
                                    ' setting is a hard error.
                                    Select Case gunyCHECK_GENKAWARE
                                        Case FKDef.genmCheck3Type.Warning   '警告
                                            With m_SpdInfo.Fld(18)
                                                PO_ErrRow = lngMitLine + .Dan : PO_ErrCol = .Retu
                                                Me.Enabled = True
                                                HideEditor(False)
                                                spd1.Focus()
                                                ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                                intBuf = MessageBox.Show("見積原価が見積金額を超えています。（行No＝" & m_MitNew.Bd(lngMitRow).LINE_NO & "）" & vbCrLf _
                                                                         & "このまま続行してもよろしいですか？", _
                                                                         C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                                Me.Enabled = False
                                            End With
                                            PO_ErrMsg = ""
                                            If intBuf = DialogResult.Yes Then
                                                PO_ErrRow = -1 : PO_ErrCol = -1
                                            Else
                                                Exit Try
                                            End If
                                        Case Else	'エラー
                                            With m_SpdInfo.Fld(18)
                                                PO_ErrRow = lngMitLine + .Dan : PO_ErrCol = .Retu
                                                PO_ErrMsg = "見積原価が見積金額を超えています。（行No＝" & m_MitNew.Bd(lngMitRow).LINE_NO & "）"
                                            End With
                                            Exit Try
                                    End Select
                                End If
                            End If
                    End Select
                End If
            Next lngMitRow


            ' Counts from m_BdTotal, not the loop above; zero lines points the cursor at the
            ' product code cell of the first row.
            If m_BdTotal.LineCnt = 0 Then
                With m_SpdInfo.Fld(4)
                    PO_ErrRow = (0) + .Dan : PO_ErrCol = .Retu
                    PO_ErrMsg = "明細を1行以上入力して下さい。"
                End With
                Exit Try
            End If

            ' The 200-line limit is checked after the row checks, so row errors are reported
            ' before this one.
            If m_BdTotal.LineCnt > 200 Then
                With m_SpdInfo.Fld(2)
                    ' Points at the last data row. For example, with 205 rows, DanSuu 2 and Dan 0,
                    ' this gives (204 × 2) + 0 = 408.
                    PO_ErrRow = (m_MitNew.Bd.Count - 1) * m_SpdInfo.DanSuu + .Dan : PO_ErrCol = .Retu
                    PO_ErrMsg = "明細が" & 200 & "行を超えています。"
                End With
                Exit Try
            End If

            '正常終了
            ErrCheck_2 = 0
            Exit Function
        Catch ex As Exception
            ' Frame 0 of a stack trace built here is this method, so the message ends with the
            ' class name and method name.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function
End Class
