' Validates an order-entry form before it is saved: first the header fields, then each detail row
' of the spreadsheet, then the overall line count. Checks run in a fixed order, and the first
' failure leaves through Exit Try. The result is 0 only when every check passes or the user
' accepts every warning; otherwise it stays -255. The ByRef outputs tell the caller which control
' or spreadsheet cell to focus and what message to show. Some row checks are warnings rather than
' errors: for these the method briefly re-enables the form, shows the cell editor at the offending
' cell, asks Yes/No, and disables the form again.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields


Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 on success or -255 on any failure. On failure, PO_FocusCtl names a header control,
    ''' or PO_ErrRow/PO_ErrCol name a spreadsheet cell (both -1 when no cell applies), and PO_ErrMsg
    ''' holds the text. An empty PO_ErrMsg with a failure result means the user answered No to a
    ''' confirmation, so the caller has nothing more to show.
    ''' </summary>
    Private Function ErrCheck_2(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByRef PO_ErrRow As Integer, ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Starts as the failure value, so every Exit Try and the Catch path return -255 unless the
        ' success line near the end is reached.
        ErrCheck_2 = -255

        Dim iRc As Integer

        ' Used only to test whether the typed order number already exists; its contents are never
        ' read afterwards.
        Dim colTargetList As New List(Of CLS_D21_Htu.gtypHtuHd) '対象となる伝票リスト

        Try

            ' Clears all outputs so that nothing from an earlier call can leak into this one.
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""
            ' Resets the member array m_ZaikoChecked to a single element at the start of every
            ' validation run.
            ReDim m_ZaikoChecked(0)

            ' Trim treats a name made only of spaces as empty.
            If Trim(Me.txtSirskNm1.Text) = "" Then
                PO_FocusCtl = Me.txtSirskNm1
                PO_ErrMsg = "仕入先名を入力して下さい。"
                Exit Try
            End If

            ' The order number is checked only when the user types it: in Add_2 mode, or in
            ' JyuDoujiHtu mode when the numbering method is Nyuryoku. In all other modes the
            ' number is not checked here.
            If Me.m_Mode = MyMode.Add_2 Or (Me.m_Mode = MyMode.JyuDoujiHtu AndAlso Me.m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku) Then
                If Me.txtHtuNo.Text = "" Then
                    PO_FocusCtl = Me.txtHtuNo
                    PO_ErrMsg = "発注Noを入力して下さい。"
                    Exit Try
                End If

                ' Setting the from and to bounds to the same text makes the lookup match exactly
                ' this order number.
                With Me.m_clsHtu.m_Joken
                    .Initialize()
                    .HtuNo_Fr = Me.txtHtuNo.Text
                    .HtuNo_To = Me.txtHtuNo.Text
                End With

                ' Return 15 is treated as "not found" and passes. Return 0 means the number
                ' exists, and the user must confirm reuse; the default button is No. Any other
                ' code is an error, and PO_ErrMsg is left as GetDenpyoLst filled it.
                iRc = Me.m_clsHtu.GetDenpyoLst(colTargetList, PO_ErrMsg, True)
                If iRc = 15 Then
                    '存在しない
                ElseIf iRc = 0 Then
                    '存在する
                    If MessageBox.Show("入力された発注Noは既に存在していますが、" & vbNewLine & _
                                       "この発注Noで新規伝票の登録を続行しますか？", Me.C_GAMEN_NAME, _
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                        ' Declining sets the focus control but leaves PO_ErrMsg empty, so the
                        ' caller just refocuses the order number.
                        PO_FocusCtl = Me.txtHtuNo
                        Exit Try
                    End If
                Else
                    'エラーあり
                    Exit Try
                End If
            End If

            ' For these four edit and delete modes, the stored pre-edit date in m_HtuOld is held
            ' to the allowed range. A record already outside the window cannot be changed or
            ' removed, even if its new date is valid.
            If m_Mode = MyMode.Edit_2 OrElse m_Mode = MyMode.Delete_2 OrElse m_Mode = MyMode.QuickEditWithAutoUnload OrElse m_Mode = MyMode.QuickDeleteWithAutoUnload Then
                '（修正後ので比較はかえってデータが不整合を起こすので元データと入力制限）

                If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso FK01.gunyINP_MIN_YMD_JYUHTU > Me.m_HtuOld.DEN_YMD Then
                    PO_FocusCtl = Me.txtDenYmd
                    ' A blank bound (empty after Trim) disables that side of the range. Dates are
                    ' compared as strings, which gives date order only when both sides use the
                    ' same fixed-width year-month-day digits.
                    PO_ErrMsg = "変更前データの発注日が入力可能年月日自" & "(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、変更・削除できません"
                    Exit Try
                End If

                ' This is the upper-bound counterpart of the previous check and applies to the
                ' same pre-edit date.
                If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso Me.m_HtuOld.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                    PO_FocusCtl = Me.txtDenYmd
                    PO_ErrMsg = "変更前データの発注日が入力可能年月日至" & "(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、変更・削除できません"
                    Exit Try
                End If
            End If

            ' The new order date is required. It is then held to the same min/max window as above,
            ' comparing the control's Text against the configured bounds.
            If Me.txtDenYmd.Value.HasValue = False Then
                PO_FocusCtl = Me.txtDenYmd
                PO_ErrMsg = "発注日を入力して下さい。"
                Exit Try
            ElseIf Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso FK01.gunyINP_MIN_YMD_JYUHTU > Me.txtDenYmd.Text Then
                PO_FocusCtl = Me.txtDenYmd
                PO_ErrMsg = "発注日には、入力可能年月日自" & "(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                Exit Try
            ElseIf Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso Me.txtDenYmd.Text > FK01.gunyINP_MAX_YMD_JYUHTU Then
                PO_FocusCtl = Me.txtDenYmd
                PO_ErrMsg = "発注日には、入力可能年月日至" & "(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                Exit Try
            End If

            ' The due date is required and may equal the order date but not precede it. This is a
            ' string comparison of the two controls' Text.
            If Me.txtNoukiYmd.Value.HasValue = False Then
                PO_FocusCtl = Me.txtNoukiYmd
                PO_ErrMsg = "納入期日を入力して下さい。"
                Exit Try
            ElseIf Me.txtNoukiYmd.Text < Me.txtDenYmd.Text Then
                PO_FocusCtl = Me.txtNoukiYmd
                PO_ErrMsg = "納入期日には発注日以降の日付を入力して下さい。"
                Exit Try
            End If

            ' Person in charge is required; a value of only spaces counts as missing.
            If Trim(Me.txtTanCd.Text) = "" Then
                PO_FocusCtl = Me.txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                Exit Try
            End If

            '領収書アップロードON、かつアップロードするファイルが選択されている場合、サイズチェック（20MB以下じゃないとだめ）
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari AndAlso Me.chkDenchoUpload.Checked _
            AndAlso Me.lblFilePath.Text <> "" Then
                ' Only checked when web reporting is enabled, the upload box is ticked and a path
                ' is present. If the file is missing, FileInfo.Length throws, which ends in the
                ' Catch block below.
                Dim fi As New System.IO.FileInfo(Me.lblFilePath.Text)
                ' Bytes are divided by 1024 twice to give megabytes. Exactly 20 MB (20,971,520
                ' bytes) passes; 21,000,000 bytes is about 20.03 and is rejected. No focus control
                ' or cell is set for this error.
                If CDec(fi.Length / 1024 / 1024) > 20 Then
                    PO_ErrMsg = "アップロードできるファイルサイズは２０ＭＢまでです。処理を終了します"
                    Exit Try
                End If
            End If

            ' These flags record, per row, whether the four numeric cells are editable. A sign
            ' rule is enforced only for a cell the user can edit.
            Dim T_Jur_Ari As Boolean
            Dim T_Suu_Ari As Boolean
            Dim T_Tan_Ari As Boolean
            Dim T_Kin_Ari As Boolean
            Dim T_FugoErr As Boolean
            ' These hold the expected signs as text ("+", "-" or "0") for the warning message;
            ' every branch below assigns them before the message uses them.
            Dim T_SURFugo As String
            Dim T_TANKAFugo As String
            Dim T_KNGFugo As String

            Dim i As Integer
            ' Each detail row is checked in order, and the first failing row stops the whole
            ' method.
            For i = 0 To Me.m_HtuNew.Bd.Count - 1

                Dim DanRow As Integer

                ' Each detail occupies DanSuu spreadsheet rows. A cell's row is DanRow plus the
                ' field's Dan offset, and its column is the field's Retu. For example, with DanSuu
                ' 2, detail 3 starts at row 6.
                DanRow = i * Me.m_SpdInfo.DanSuu


                ' Rows marked for deletion skip every row check.
                If Me.m_HtuNew.Bd(i).DelChk = False Then

                    Dim DenkuRetu As Integer

                    ' Looks up the row's code in m_DenkuHtu. A negative index skips the
                    ' class-compatibility check and the sign checks below, but not the other
                    ' checks.
                    DenkuRetu = FK07.FK07_GetDenkuIdx(Me.m_DenkuHtu, Me.m_HtuNew.Bd(i).DENKU_CD)

                    T_Jur_Ari = SpdComm.GetCellState_Editable(Me.spd1_Main, DanRow + Me.m_SpdInfo.Fld(13).Dan, Me.m_SpdInfo.Fld(13).Retu)
                    T_Suu_Ari = SpdComm.GetCellState_Editable(Me.spd1_Main, DanRow + Me.m_SpdInfo.Fld(12).Dan, Me.m_SpdInfo.Fld(12).Retu)
                    T_Tan_Ari = SpdComm.GetCellState_Editable(Me.spd1_Main, DanRow + Me.m_SpdInfo.Fld(18).Dan, Me.m_SpdInfo.Fld(18).Retu)
                    T_Kin_Ari = SpdComm.GetCellState_Editable(Me.spd1_Main, DanRow + Me.m_SpdInfo.Fld(19).Dan, Me.m_SpdInfo.Fld(19).Retu)

                    ' A nonzero GENKAKE_FL on the code must equal the header's flag. Zero lets the
                    ' code be used with any header.
                    If DenkuRetu >= 0 Then
                        Select Case Me.m_DenkuHtu(DenkuRetu).GENKAKE_FL
                            Case Is <> 0
                                If Me.m_DenkuHtu(DenkuRetu).GENKAKE_FL <> Me.m_Target.GENKAKE_FL Then
                                    PO_ErrRow = DanRow + Me.m_SpdInfo.Fld(1).Dan
                                    PO_ErrCol = Me.m_SpdInfo.Fld(1).Retu
                                    PO_ErrMsg = "この伝票の現掛区分では、伝区に「" & Me.m_DenkuHtu(DenkuRetu).DENKU_RM & "」を指定することはできません。"
                                    Exit Try


                                End If
                        End Select
                    End If

                    '商品コードは必須
                    Select Case Trim(Me.m_HtuNew.Bd(i).DENKU_CD)
                        ' The product code is required only for this set of codes; for other codes
                        ' it may be left blank.
                        Case "010", "020", "030", "012", "022", "032", "013", "023", "033", "014"
                            If Trim(Me.m_HtuNew.Bd(i).HIN_CD) = "" Then
                                PO_ErrRow = DanRow + Me.m_SpdInfo.Fld(3).Dan
                                PO_ErrCol = Me.m_SpdInfo.Fld(3).Retu
                                PO_ErrMsg = "商品コードを入力して下さい。"
                                Exit Try
                            End If
                    End Select


                    ' Code "014" requires a product whose Hin_SYOKEIHI_FL is 1, and every other
                    ' code forbids such a product. A product flagged 1 is therefore valid only on
                    ' "014" rows.
                    If Me.m_HtuNew.Bd(i).HIN_CD.Trim <> "" Then
                        If Me.m_HtuNew.Bd(i).DENKU_CD.Trim = "014" Then
                            If Me.m_HtuNew.Bd(i).Hin_SYOKEIHI_FL <> 1 Then
                                PO_ErrRow = DanRow + Me.m_SpdInfo.Fld(3).Dan
                                PO_ErrCol = Me.m_SpdInfo.Fld(3).Retu
                                PO_ErrMsg = "諸経費伝区の場合、商品コードには仕入経費用商品を入力して下さい。"
                                Exit Try
                            End If
                        Else
                            If Me.m_HtuNew.Bd(i).Hin_SYOKEIHI_FL = 1 Then
                                PO_ErrRow = DanRow + Me.m_SpdInfo.Fld(3).Dan
                                PO_ErrCol = Me.m_SpdInfo.Fld(3).Retu
                                PO_ErrMsg = "この商品コードは仕入経費用商品のため、諸経費伝区以外では入力できません。"
                                Exit Try
                            End If
                        End If
                    End If

                    '在庫管理有りかつ商品コードに在庫管理要の商品が入力された場合に
                    '倉庫コードが入力されていない場合は入力を促す
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        '在庫要否＝要のチェック
                        If Me.m_HtuNew.Bd(i).Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                            ' With warehouse use enabled and a product that needs stock
                            ' management, a warehouse is required only for the first six codes of
                            ' the earlier list.
                            If Me.m_HtuNew.Bd(i).SOUKO_CD.Trim = "" Then
                                '現品出し伝区のチェック
                                Select Case Trim(Me.m_HtuNew.Bd(i).DENKU_CD)
                                    Case "010", "020", "030", "012", "022", "032"
                                        PO_ErrRow = DanRow + Me.m_SpdInfo.Fld(7).Dan
                                        PO_ErrCol = Me.m_SpdInfo.Fld(7).Retu
                                        PO_ErrMsg = "この明細の商品は在庫管理要否＝要のため、倉庫を入力して下さい。"
                                        Exit Try
                                End Select
                            End If
                        End If

                    End If

                    ' Tax checks run only when the row has a tax code.
                    If Me.m_HtuNew.Bd(i).KAZEI_CD <> "" Then

                        '入力内容（税区分）使用フラグチェック
                        Dim SiyoFl As Boolean = False
                        Dim SekouDate As String = ""
                        Dim KjnDate As String = ""
                        ' The first entry with a matching code supplies MinSEKOU. SiyoFl becomes
                        ' True only when that entry is marked SiyoOn, so a code not found in
                        ' m_KazeiSir also triggers the prompt below.
                        For Kazei As Integer = 0 To Me.m_KazeiSir.Length - 1
                            If Me.m_HtuNew.Bd(i).KAZEI_CD = Me.m_KazeiSir(Kazei).KAZEI Then
                                '施工日を取得
                                SekouDate = Me.m_KazeiSir(Kazei).MinSEKOU

                                '使用する設定の場合のみ使用フラグを立てる
                                If Me.m_KazeiSir(Kazei).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                                    SiyoFl = True
                                End If
                                Exit For
                            End If
                        Next

                        ' This is a warning, not an error. The form is re-enabled so the dialog
                        ' and grid respond, and the editor is opened at the row's product cell so
                        ' the user can see the row. The form is disabled again afterwards; the
                        ' default button is No.
                        If SiyoFl = False Then
                            PO_ErrRow = DanRow + Me.m_SpdInfo.Fld(3).Dan
                            PO_ErrCol = Me.m_SpdInfo.Fld(3).Retu
                            Me.Enabled = True
                            Me.HideEditor(False)
                            Me.spd1.Focus()
                            Me.ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                            iRc = MessageBox.Show("指定されている税区分が「使用しない」に設定されています。" & vbNewLine _
                                                  & vbNewLine & "このまま続行してもよろしいですか？" _
                                                , Me.C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            PO_ErrMsg = ""
                            ' Yes clears the cell position and checking continues. No leaves the
                            ' cell set and the message empty, so the caller only moves focus
                            ' there.
                            If iRc = System.Windows.Forms.DialogResult.Yes Then
                                PO_ErrRow = -1
                                PO_ErrCol = -1
                            Else
                                Exit Try
                            End If
                        End If

                        '税区分施工日チェック
                        Select Case Trim(Me.m_HtuNew.Bd(i).DENKU_CD)
                            ' Codes "010" and "020" use the row's own due date as the reference;
                            ' every other code uses the header due date. The reference must not be
                            ' earlier than the tax code's MinSEKOU.
                            Case "010", "020"
                                KjnDate = Me.m_HtuNew.Bd(i).NOUKI_YMD
                            Case Else
                                KjnDate = txtNoukiYmd.Text
                        End Select

                        If KjnDate < SekouDate Then
                            PO_ErrRow = DanRow + Me.m_SpdInfo.Fld(25).Dan
                            PO_ErrCol = Me.m_SpdInfo.Fld(25).Retu
                            PO_ErrMsg = "指定した税区分の施工日(" & Com06.Com06_DayFmt(SekouDate) & ")より納期が古い日付になっているため、登録できません。"
                            Exit Try
                        End If

                        '税率
                        If Me.m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                            If Me.m_HtuNew.Bd(i).ZEIRIT <> 0 Then
                                PO_ErrRow = DanRow + Me.m_SpdInfo.Fld(25).Dan
                                PO_ErrCol = Me.m_SpdInfo.Fld(25).Retu
                                PO_ErrMsg = "税処理区分が「税計算なし」の場合は課税対象の税区分を登録できません。"
                                Exit Try
                            End If
                        End If

                    End If

                    '在庫チェック
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        ' The stock check requires warehouse use, a warehouse on the row, and a
                        ' nonzero CHECK_ZAIKO setting. It applies only to codes "010", "020" and
                        ' "030".
                        If Trim(Me.m_HtuNew.Bd(i).SOUKO_CD) <> "" Then
                            If FK01.gunyCHECK_ZAIKO <> 0 Then
                                Select Case Trim(Me.m_HtuNew.Bd(i).DENKU_CD)
                                    Case "010", "020", "030" '（現品出しのみ）
                                        Dim targetYMD As String = Me.m_KjnDate.ZaikoKjnYmd
                                        ' The row's own due date is preferred; when it is blank
                                        ' the screen's stock reference date is used.
                                        If Me.m_HtuNew.Bd(i).NOUKI_YMD.Trim <> "" Then
                                            targetYMD = Me.m_HtuNew.Bd(i).NOUKI_YMD
                                        End If
                                        With Me.m_HtuNew.Bd(i)
                                            ' ZaikoCheck writes its own text into PO_ErrMsg. That
                                            ' text is shown in the prompt or returned as the
                                            ' error.
                                            iRc = Me.ZaikoCheck(.SOUKO_CD, .SOUKO_RM, .HIN_CD, targetYMD, PO_ErrMsg)
                                        End With
                                        Select Case iRc
                                            Case 0
                                                '問題なし
                                            Case 100, 200
                                                ' Results 100 and 200 become a Yes/No warning only
                                                ' when the setting is Warning. Under any other
                                                ' setting they are hard errors. Any result other
                                                ' than 0, 100 or 200 is always a hard error at the
                                                ' product cell.
                                                If FK01.gunyCHECK_ZAIKO = FKDef.genmCheck3Type.Warning Then
                                                    PO_ErrRow = DanRow + Me.m_SpdInfo.Fld(3).Dan
                                                    PO_ErrCol = Me.m_SpdInfo.Fld(3).Retu
                                                    Me.Enabled = True
                                                    Me.HideEditor(False)
                                                    Me.spd1.Focus()
                                                    Me.ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                                    iRc = MessageBox.Show(PO_ErrMsg _
                                                                          & vbNewLine _
                                                                         & vbNewLine & "このまま続行してもよろしいですか？" _
                                                                        , Me.C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                                    Me.Enabled = False
                                                    PO_ErrMsg = ""
                                                    If iRc = System.Windows.Forms.DialogResult.Yes Then
                                                        PO_ErrRow = -1
                                                        PO_ErrCol = -1
                                                    Else
                                                        Exit Try
                                                    End If
                                                Else
                                                    PO_ErrRow = DanRow + Me.m_SpdInfo.Fld(3).Dan
                                                    PO_ErrCol = Me.m_SpdInfo.Fld(3).Retu
                                                    Exit Try
                                                End If
                                            Case Else
                                                PO_ErrRow = DanRow + Me.m_SpdInfo.Fld(3).Dan
                                                PO_ErrCol = Me.m_SpdInfo.Fld(3).Retu
                                                Exit Try
                                        End Select
                                End Select
                            End If
                        End If
                    End If


                    ' Each sign setting works the same way: -1 means the value must not be
                    ' positive, 1 means it must not be negative, and anything else means it must
                    ' be zero. Violations are collected in T_FugoErr, so a row produces at most
                    ' one prompt.
                    If DenkuRetu >= 0 Then
                        T_FugoErr = False
                        Select Case Me.m_DenkuHtu(DenkuRetu).SUR_FUGO
                            Case -1
                                T_SURFugo = "-"
                                If T_Jur_Ari = True Then
                                    If Me.m_HtuNew.Bd(i).JUR > 0 Then
                                        T_FugoErr = True
                                    End If
                                End If
                                If T_Suu_Ari = True Then
                                    If Me.m_HtuNew.Bd(i).SUR > 0 Then
                                        T_FugoErr = True
                                    End If
                                End If
                            Case 1
                                T_SURFugo = "+"
                                If T_Jur_Ari = True Then
                                    If Me.m_HtuNew.Bd(i).JUR < 0 Then
                                        T_FugoErr = True
                                    End If
                                End If
                                If T_Suu_Ari = True Then
                                    If Me.m_HtuNew.Bd(i).SUR < 0 Then
                                        T_FugoErr = True
                                    End If
                                End If
                            Case Else
                                T_SURFugo = "0"
                                If T_Jur_Ari = True Then
                                    If Me.m_HtuNew.Bd(i).JUR <> 0 Then
                                        T_FugoErr = True
                                    End If
                                End If
                                If T_Suu_Ari = True Then
                                    If Me.m_HtuNew.Bd(i).SUR <> 0 Then
                                        T_FugoErr = True
                                    End If
                                End If
                        End Select
                        Select Case Me.m_DenkuHtu(DenkuRetu).TANKA_FUGO
                            Case -1
                                T_TANKAFugo = "-"
                                If T_Tan_Ari = True Then
                                    If Me.m_HtuNew.Bd(i).TANKA > 0 Then
                                        T_FugoErr = True
                                    End If
                                End If
                            Case 1
                                T_TANKAFugo = "+"
                                If T_Tan_Ari = True Then
                                    If Me.m_HtuNew.Bd(i).TANKA < 0 Then
                                        T_FugoErr = True
                                    End If
                                End If
                            Case Else
                                T_TANKAFugo = "0"
                                If T_Tan_Ari = True Then
                                    If Me.m_HtuNew.Bd(i).TANKA <> 0 Then
                                        T_FugoErr = True
                                    End If
                                End If
                        End Select
                        ' If either the quantity or the price sign is 0, the amount follows
                        ' KNG_FUGO directly. Otherwise, when KNG_FUGO is ±1, the expected amount
                        ' sign is the product of the other two, and KNG_FUGO's own sign is
                        ' ignored. For example, SUR -1 and TANKA 1 give "-", while -1 and -1 give
                        ' "+".
                        If Me.m_DenkuHtu(DenkuRetu).SUR_FUGO = 0 OrElse Me.m_DenkuHtu(DenkuRetu).TANKA_FUGO = 0 Then
                            Select Case Me.m_DenkuHtu(DenkuRetu).KNG_FUGO
                                Case -1
                                    T_KNGFugo = "-"
                                    If T_Kin_Ari = True Then
                                        If Me.m_HtuNew.Bd(i).KIN > 0 Then
                                            T_FugoErr = True
                                        End If
                                    End If
                                Case 1
                                    T_KNGFugo = "+"
                                    If T_Kin_Ari = True Then
                                        If Me.m_HtuNew.Bd(i).KIN < 0 Then
                                            T_FugoErr = True
                                        End If
                                    End If
                                Case Else
                                    T_KNGFugo = "0"
                                    If T_Kin_Ari = True Then
                                        If Me.m_HtuNew.Bd(i).KIN <> 0 Then
                                            T_FugoErr = True
                                        End If
                                    End If
                            End Select
                        Else
                            Select Case Me.m_DenkuHtu(DenkuRetu).KNG_FUGO
                                Case -1, 1
                                    If Me.m_DenkuHtu(DenkuRetu).SUR_FUGO * Me.m_DenkuHtu(DenkuRetu).TANKA_FUGO = 1 Then
                                        T_KNGFugo = "+"
                                        If T_Kin_Ari = True Then
                                            If Me.m_HtuNew.Bd(i).KIN < 0 Then
                                                T_FugoErr = True
                                            End If
                                        End If
                                    Else
                                        T_KNGFugo = "-"
                                        If T_Kin_Ari = True Then
                                            If Me.m_HtuNew.Bd(i).KIN > 0 Then
                                                T_FugoErr = True
                                            End If
                                        End If
                                    End If
                                Case Else
                                    T_KNGFugo = "0"
                                    If T_Kin_Ari = True Then
                                        If Me.m_HtuNew.Bd(i).KIN <> 0 Then
                                            T_FugoErr = True
                                        End If
                                    End If
                            End Select
                        End If
                        ' The prompt lists the expected signs and the row's LINE_NO, with No as
                        ' the default. Yes clears the position and message and moves on to the
                        ' next row; No ends validation at the row's code cell.
                        If T_FugoErr = True Then
                            PO_ErrRow = DanRow + Me.m_SpdInfo.Fld(1).Dan
                            PO_ErrCol = Me.m_SpdInfo.Fld(1).Retu
                            Me.Enabled = True
                            Me.HideEditor(False)
                            Me.spd1.Focus()
                            Me.ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                            iRc = MessageBox.Show("伝区が " & Me.m_DenkuHtu(DenkuRetu).DENKU_RM & " の場合、通常は" _
                                                  & vbNewLine & vbNewLine & "   重量・数量＝ " & T_SURFugo & " 、単価＝ " & T_TANKAFugo _
                                                  & " 、金額＝ " & T_KNGFugo & vbNewLine & vbNewLine & "で入力しておく必要があります。（行No＝" _
                                                  & Me.m_HtuNew.Bd(i).LINE_NO & "）" & vbNewLine & "このまま続行してもよろしいですか？" _
                                                , Me.C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            If iRc = System.Windows.Forms.DialogResult.Yes Then
                                PO_ErrRow = -1
                                PO_ErrCol = -1
                                PO_ErrMsg = ""
                            Else
                                PO_ErrMsg = ""
                                Exit Try
                            End If
                        End If

                    End If

                End If

            Next

            ' m_BdTotal.LineCnt is not changed by this method. When it is zero, the error points
            ' at the first detail row's product cell.
            If Me.m_BdTotal.LineCnt = 0 Then

                PO_ErrRow = 0 + Me.m_SpdInfo.Fld(3).Dan
                PO_ErrCol = Me.m_SpdInfo.Fld(3).Retu
                PO_ErrMsg = "明細を1行以上入力して下さい。"
                Exit Try
            End If

            ' The limit is 200 lines. The error points at the code cell of the last detail; for
            ' example, with 205 details and DanSuu 2, the row is 408 plus Fld(1).Dan.
            If Me.m_BdTotal.LineCnt > 200 Then
                PO_ErrRow = (Me.m_HtuNew.Bd.Count - 1) * Me.m_SpdInfo.DanSuu + Me.m_SpdInfo.Fld(1).Dan
                PO_ErrCol = Me.m_SpdInfo.Fld(1).Retu
                PO_ErrMsg = "明細が" & 200 & "行を超えています。"
                Exit Try
            End If

            ' Reached only when every check passed or every warning was accepted with Yes.
            ErrCheck_2 = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message adds this class
            ' and method name to the exception text. The result stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                & vbNewLine & sf.GetMethod.Name
            Exit Try
        End Try


    End Function

End Class
