' Validates a payment slip on an entry form and prepares its detail rows for saving. ErrCheck_2
' checks the header first: a duplicate slip number in add modes, the payment date and closing date
' against the operating date window, the person in charge, and the size of the upload file. It
' then checks each detail record of m_ShaNew.Bd and finally the record count. Some row checks are
' confirmation dialogs: answering Yes clears the error position and checking goes on. UpdateBdList
' fills tax amounts, accounting amounts and sequence numbers into the live rows of m_ShaNew.Bd and
' rebuilds m_DoujiSousai from them.
Imports System.IO
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports LornefenCom
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.File

Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region

#Region "変数（メンバー変数）"

#End Region

#Region "コントロール"

#End Region

#Region "入力チェック"

    '----------------------------------------------------------------------
    '　機能：入力チェック
    '  引数：    PO_FocusCtl       :エラー時にフォーカスを設定する対象コントロール
    '            PO_ErrRow         :エラー行番号
    '            PO_ErrCol         :エラー列番号
    '            PO_ErrMsg         :エラーメッセージ
    '  戻値：   0                 :正常
    '           0以外             :エラー
    '----------------------------------------------------------------------
    Private Function ErrCheck_2(ByRef PO_FocusCtl As Control, _
                                ByRef PO_ErrRow As Integer, _
                                ByRef PO_ErrCol As Integer, _
                                ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 only when execution reaches the end of the Try block. Every GoTo to
        ' ErrCheck_2_Exit, and every exception, leaves the result at -255. A header error is
        ' reported through PO_FocusCtl, and a detail error through PO_ErrRow and PO_ErrCol as
        ' spread coordinates. When the user declines a warning dialog, the method returns -255
        ' with an empty PO_ErrMsg.
        Dim RtnCode As Integer = -255
        Dim ptn As Integer
        Dim DenLst As New List(Of CLS_D81_Sha.gtypShaHd)
        Dim rslt As Integer
        ' Upper bound for m_BdTotal.LineCnt in the non-MaeFuri branch near the end; a count of
        ' exactly 200 is still accepted.
        Const MaxNyuryokuCnt As Integer = 200
        Dim DanBase As Integer
        Dim DenkuIdx As Integer
        Dim bTekFl As Boolean
        Dim bKinErr As Boolean
        Dim KingakuFugou As String
        Dim bWarning As Boolean
        Dim MsgErrFl As Boolean = False
        Dim FbKin As Decimal = 0
        ' Holds the upload file size in megabytes, not bytes, so it can be compared directly with
        ' the limit of 20.
        Dim mFileSize As Decimal

        Try

            '↓エラー時にフォーカスを設定するコントロールをクリア
            PO_FocusCtl = Nothing
            ' -1 in both coordinates means no spread cell is at fault; the warning paths below
            ' reset to this value after the user answers Yes.
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            ' Runs before any check, and its return value is not used.
            Call FK01_GetUnyoInfoComm(PO_ErrMsg)

            '************************************************************************
            '       （新規登録時のみ）重複伝票チェック
            '************************************************************************
            If m_Mode = MyMode.Add_2 OrElse m_Mode = MyMode.DoujiSousai Then            '新規モード
                ' The duplicate check runs only when the slip number is typed in by the user
                ' (SAIBANHOU is Nyuryoku); other numbering methods skip it.
                If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                    If txtDenNo.Text = "" Then

                        PO_FocusCtl = txtDenNo
                        PO_ErrMsg = "伝票Noを入力して下さい。"

                        GoTo ErrCheck_2_Exit

                    End If
                    '伝票Noが入力されている時

                    With m_clsSha.m_Joken
                        ' Clears earlier search conditions so that only the From/To range set next
                        ' applies.
                        Call .Initialize()            'クラス内の条件をクリア
                        .DenNo_Fr = txtDenNo.Text
                        .DenNo_To = txtDenNo.Text
                    End With
                    ' Setting From and To to the same text searches for exactly this slip number.
                    ' A result other than 15 or 0 exits with whatever message GetDenpyoLst wrote
                    ' into PO_ErrMsg.
                    rslt = m_clsSha.GetDenpyoLst(DenLst, PO_ErrMsg, True)
                    Select Case rslt
                        Case 15
                            '未登録（OK）
                        Case 0
                            '登録済み（要確認）
                            If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf & _
                                               "この伝票Noで新規伝票の登録を続行しますか？", C_GAMEN_NAME, _
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                               MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Else
                                ' The dialog defaults to Button2 (No). Declining returns focus to
                                ' the slip number with an empty message, so no error text is
                                ' shown.
                                PO_FocusCtl = txtDenNo
                                GoTo ErrCheck_2_Exit
                            End If

                        Case Else
                            'エラー
                            GoTo ErrCheck_2_Exit
                    End Select

                End If
            End If

            ' In edit and delete modes, the stored date of the original slip (m_ShaOld.DEN_YMD)
            ' must also lie inside the window. A blank limit leaves that side open.
            If m_Mode = MyMode.Edit_2 OrElse m_Mode = MyMode.Delete_2 Then            '変更時、削除時
                If Trim(gunyINP_MIN_YMD) <> "" Then
                    ' These date checks compare strings. They order dates correctly only when both
                    ' sides use the same fixed-width, digits-only layout.
                    If gunyINP_MIN_YMD > m_ShaOld.DEN_YMD Then
                        '★変更前データの支払日が、入力可能年月日自の条件を満たしていない場合

                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "変更前データの支払日が入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、変更・削除できません"

                        GoTo ErrCheck_2_Exit

                    End If
                End If
                If Trim(gunyINP_MAX_YMD) <> "" Then
                    If m_ShaOld.DEN_YMD > gunyINP_MAX_YMD Then
                        '★変更前データの支払日が、入力可能年月日至の条件を満たしていない場合

                        PO_FocusCtl = txtDenYmd
                        PO_ErrMsg = "変更前データの支払日が入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、変更・削除できません"

                        GoTo ErrCheck_2_Exit

                    End If
                End If
            End If

            '************************************************************************
            '       ヘッダー項目チェック
            '************************************************************************
            '******************
            '伝票日付
            '******************
            If Not txtDenYmd.Value.HasValue Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "支払日を入力して下さい。"

                GoTo ErrCheck_2_Exit

            End If
            ' The same window is applied to the newly entered payment date, in all modes.
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > txtDenYmd.Text Then
                    '★入力された日付が、入力可能年月日自の条件を満たしていない場合

                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "支払日には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"

                    GoTo ErrCheck_2_Exit

                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If txtDenYmd.Text > gunyINP_MAX_YMD Then
                    '★入力された日付が、入力可能年月日至の条件を満たしていない場合

                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "支払日には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"

                    GoTo ErrCheck_2_Exit

                End If
            End If

            '******************
            '締日付
            '******************
            If Not txtSimeYmd.Value.HasValue Then
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "支払締日を入力して下さい。"

                GoTo ErrCheck_2_Exit

            End If
            ' A closing date equal to the payment date passes; only an earlier one is rejected.
            If txtSimeYmd.Text < txtDenYmd.Text Then
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "支払締日には支払日以降の日付を入力して下さい。"

                GoTo ErrCheck_2_Exit

            End If

            '******************
            '担当者コード
            '******************
            If Trim(txtTanCd.Text) = "" Then
                PO_FocusCtl = txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"

                GoTo ErrCheck_2_Exit
            End If

            ' The size check runs only when the web report option is on, the upload box is ticked
            ' and a path is shown. For example, 20,971,520 bytes is exactly 20 MB and passes,
            ' while one byte more fails. No focus control is set for this error. FileInfo.Length
            ' throws for a missing file, and that exception ends in the Catch block.
            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                If chkDenchoUpload.Checked = True Then
                    If lblFilePath.Text <> "" Then
                        Dim mFileInfo As New System.IO.FileInfo(lblFilePath.Text)
                        mFileSize = mFileInfo.Length / 1024 / 1024
                        If mFileSize > 20 Then
                            PO_ErrMsg = "アップロードできるファイルサイズは２０ＭＢまでです。処理を終了します"
                            GoTo ErrCheck_2_Exit
                        End If
                    End If
                End If
            End If

            '************************************************************************
            '       明細項目チェック
            '************************************************************************
            For ptn = 0 To m_ShaNew.Bd.Count - 1

                '***************************************************************************************
                '  DanBase ：繰返明細の先頭行（スプレッドのアクティブセル行）
                '  DenkuIdx：伝区情報（m_DenkuSha）のインデックス
                '***************************************************************************************
                DanBase = ptn * m_SpdInfo.DanSuu

                ' Each record takes m_SpdInfo.DanSuu spread rows, so DanBase is the record's first
                ' row and an error cell is DanBase plus a field's Dan offset. For example, with
                ' DanSuu 2, record 3 starts at row 6, and Fld(2) with Dan 1 reports row 7. Rows
                ' marked DelChk skip every check here but are still seen by the totals after this
                ' block.
                If m_ShaNew.Bd(ptn).DelChk = False Then
                    '************************************************************************
                    '       削除行以外の明細チェック
                    '************************************************************************
                    DenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSha, m_ShaNew.Bd(ptn).DENKU_CD)

                    '******************
                    '手形期日可否
                    '******************
                    bTekFl = SpdComm.GetCellState_Editable(spd1_Main, DanBase + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu)

                    ' bTekFl records whether the Fld(7) cell of this record can be edited. The
                    ' sign check further down raises its warning only when it is True. With the FB
                    ' flag on, rows with codes 310, 311, 380 or 381 need an account code, but a
                    ' row whose amount is 0 is let through without one.
                    If chkFbFl.Checked Then
                        Select Case m_ShaNew.Bd(ptn).DENKU_CD
                            Case "310", "311", "380", "381"

                                If m_ShaNew.Bd(ptn).KOZA_CD.Trim() = "" Then
                                    If m_ShaNew.Bd(ptn).KIN <> 0 Then
                                        '支払の場合
                                        PO_ErrRow = DanBase + m_SpdInfo.Fld(2).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(2).Retu
                                        PO_ErrMsg = "FB作成区分がONの場合、取引口座は入力必須です。"

                                        GoTo ErrCheck_2_Exit
                                    End If
                                End If
                        End Select
                    End If
                    Select Case m_ShaNew.Bd(ptn).DENKU_CD

                        ' For codes 314 and 384, both dates are required. The due date must be on
                        ' or after the issue date and also on or after the slip's payment date.
                        ' These errors point at the Fld(4) or Fld(5) cell.
                        Case "314", "384"

                            '支払手形チェック
                            If Trim(m_ShaNew.Bd(ptn).FUR_YMD) = "" Then
                                PO_ErrRow = DanBase + m_SpdInfo.Fld(4).Dan
                                PO_ErrCol = m_SpdInfo.Fld(4).Retu
                                PO_ErrMsg = "振出日を入力して下さい。"

                                GoTo ErrCheck_2_Exit

                            End If
                            If Trim(m_ShaNew.Bd(ptn).TEG_YMD) = "" Then
                                PO_ErrRow = DanBase + m_SpdInfo.Fld(5).Dan
                                PO_ErrCol = m_SpdInfo.Fld(5).Retu
                                PO_ErrMsg = "手形期日を入力して下さい。"

                                GoTo ErrCheck_2_Exit

                            End If
                            If m_ShaNew.Bd(ptn).TEG_YMD < m_ShaNew.Bd(ptn).FUR_YMD Then
                                PO_ErrRow = DanBase + m_SpdInfo.Fld(5).Dan
                                PO_ErrCol = m_SpdInfo.Fld(5).Retu
                                PO_ErrMsg = "手形期日には振出日以降の日付を入力して下さい。"

                                GoTo ErrCheck_2_Exit

                            End If
                            If m_ShaNew.Bd(ptn).TEG_YMD < txtDenYmd.Text Then
                                PO_ErrRow = DanBase + m_SpdInfo.Fld(5).Dan
                                PO_ErrCol = m_SpdInfo.Fld(5).Retu
                                PO_ErrMsg = "手形期日には支払日以降の日付を入力して下さい。"

                                GoTo ErrCheck_2_Exit

                            End If

                    End Select

                    '******************
                    '金額・内未払額チェック
                    '******************
                    If m_ShaNew.Bd(ptn).MIHA_KIN <> 0 Then
                        ' The unpaid part may not exceed the amount; for example, KIN 1000 with
                        ' MIHA_KIN 1200 fails. A zero unpaid part is never checked.
                        If m_ShaNew.Bd(ptn).MIHA_KIN > m_ShaNew.Bd(ptn).KIN Then
                            PO_ErrRow = DanBase + m_SpdInfo.Fld(8).Dan
                            PO_ErrCol = m_SpdInfo.Fld(8).Retu
                            PO_ErrMsg = "内未払額が支払額より大きくなっています。"

                            GoTo ErrCheck_2_Exit
                        End If
                    End If

                    '******************
                    '相殺のシステム処理の注意
                    '******************
                    If m_Mode = MyMode.Add_2 Then
                        ' This warning appears only in Add_2 mode, not in DoujiSousai. It also
                        ' needs all of these: row code 318, an accounting package other than
                        ' NEC_AIDEE, a zero SIWAKE_FL on the row's code entry, and an empty
                        ' counterpart code.
                        If m_ShaNew.Bd(ptn).DENKU_CD = "318" Then
                            If gunyKAIKEI_SOFT <> FKDef.genmKaiKeiSoft.NEC_AIDEE Then
                                If m_DenkuSha(DenkuIdx).SIWAKE_FL = 0 Then
                                    If m_ShaNew.Bd(ptn).TOKSK_CD.Trim() = "" Then

                                        bWarning = True

                                        PO_ErrRow = DanBase + m_SpdInfo.Fld(1).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(1).Retu
                                        ' The form is enabled only while the editor and dialog
                                        ' need it, and set back to disabled after the answer.
                                        Me.Enabled = True
                                        Call HideEditor(False)

                                        spd1.Focus()
                                        ' Opens the editor on the row's Fld(1) cell so the user
                                        ' can see which record the question is about.
                                        Call ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                                        rslt = MessageBox.Show( _
                                                                "入金伝票で相殺入力したデータのみ仕訳転記されます。" & vbCrLf & _
                                                                "(支払伝票の「相殺」は仕訳転記されません)" & vbCrLf & _
                                                                "入金入力で相殺データの入力をしましたか？", _
                                                                C_GAMEN_NAME, _
                                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                                                MessageBoxDefaultButton.Button2)

                                        ' Two stages: Yes on the first question continues at once.
                                        ' No leads to a second question, and only No there
                                        ' cancels. A cancel returns -255 with an empty message,
                                        ' while PO_ErrRow and PO_ErrCol still point at the row.
                                        If rslt = System.Windows.Forms.DialogResult.Yes Then
                                            bWarning = True   '警告チェック済みフラグON
                                        Else
                                            rslt = MessageBox.Show( _
                                                                    "このまま登録処理を続行しますか？" & vbCrLf & vbCrLf & _
                                                                    "（[はい]を押した場合は、後で入金入力画面を開き、" & vbCrLf & _
                                                                    "　この相殺支払と同額の相殺入金のデータを登録して" & vbCrLf & _
                                                                    "　下さい。）", _
                                                                     C_GAMEN_NAME, _
                                                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                                            If rslt = System.Windows.Forms.DialogResult.Yes Then
                                                bWarning = True   '警告チェック済みフラグON
                                            Else
                                                bWarning = False   '警告チェック済みフラグOFF
                                            End If
                                        End If

                                        Me.Enabled = False
                                        ' On continue, the error position is cleared so later
                                        ' checks start clean.
                                        If bWarning Then
                                            PO_ErrRow = -1
                                            PO_ErrCol = -1
                                            PO_ErrMsg = ""
                                        Else
                                            PO_ErrMsg = ""
                                            GoTo ErrCheck_2_Exit
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    '******************
                    '手数料の当方負担チェック
                    '******************
                    If m_Sirsk.TESUURYO_FL = FKDef.genmTesuuryoFl.Touhou Then
                        ' When the supplier's TESUURYO_FL is Touhou, every live row with code 311
                        ' or 381 asks again, one dialog per row, in record order.
                        Select Case m_ShaNew.Bd(ptn).DENKU_CD
                            Case "311", "381"
                                PO_ErrRow = DanBase + m_SpdInfo.Fld(1).Dan
                                PO_ErrCol = m_SpdInfo.Fld(1).Retu
                                Me.Enabled = True
                                Call HideEditor(False)

                                spd1.Focus()
                                Call ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                                rslt = MessageBox.Show( _
                                        "この仕入先は手数料負担区分が当方負担となっています。" & vbCrLf & _
                                        "（当システムにおきましては、支払伝票の当方負担の振込料は" & vbCrLf & _
                                        "　入力しない取り決めとなっております。）" & vbCrLf & _
                                        "会計連動している場合、このまま登録しますと、" & vbCrLf & _
                                        "仕訳作成時に先方負担の振込料として仕訳されます。" & vbCrLf & vbCrLf & _
                                        "このまま続行してもよろしいですか？", _
                                        C_GAMEN_NAME, _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button2)
                                Me.Enabled = False
                                If rslt = System.Windows.Forms.DialogResult.Yes Then
                                    PO_ErrRow = -1
                                    PO_ErrCol = -1
                                    PO_ErrMsg = ""
                                Else
                                    PO_ErrMsg = ""
                                    GoTo ErrCheck_2_Exit
                                End If
                        End Select
                    End If

                    '******************
                    '伝区-金額符号チェック→2020/07/14他機種対応
                    '******************
                    If DenkuIdx >= 0 Then
                        ' KingakuFugou is the expected sign and is used only in the dialog text;
                        ' bKinErr records that the amount breaks it. This block is skipped when
                        ' the row's code was not found (DenkuIdx below 0).
                        bKinErr = False

                        ' If either the quantity sign or the unit-price sign is 0, the expected
                        ' sign comes straight from KNG_FUGO: 1 means positive, -1 means negative,
                        ' and anything else means zero.
                        If m_DenkuSha(DenkuIdx).SUR_FUGO = 0 OrElse m_DenkuSha(DenkuIdx).TANKA_FUGO = 0 Then
                            '来年度以降（2016年4月以降）
                            Select Case m_DenkuSha(DenkuIdx).KNG_FUGO

                                Case 1

                                    KingakuFugou = "+"

                                    If bTekFl Then
                                        If m_ShaNew.Bd(ptn).KIN < 0 Then
                                            bKinErr = True
                                        End If
                                    End If

                                Case -1

                                    KingakuFugou = "-"

                                    If bTekFl Then
                                        If m_ShaNew.Bd(ptn).KIN > 0 Then
                                            bKinErr = True
                                        End If
                                    End If

                                Case Else
                                    KingakuFugou = "0"

                                    If bTekFl Then
                                        If m_ShaNew.Bd(ptn).KIN <> 0 Then
                                            bKinErr = True
                                        End If
                                    End If

                            End Select
                        Else
                            '～今年度（2016年3月）
                            Select Case m_DenkuSha(DenkuIdx).KNG_FUGO

                                Case 1, -1

                                    ' In this branch a KNG_FUGO of 1 or -1 only marks the amount
                                    ' as signed. The product of the other two signs decides which
                                    ' sign. For example, SUR_FUGO -1 and TANKA_FUGO 1 give -1, so
                                    ' "-" is expected, and KIN 500 raises the warning.
                                    If m_DenkuSha(DenkuIdx).SUR_FUGO * m_DenkuSha(DenkuIdx).TANKA_FUGO = 1 Then
                                        KingakuFugou = "+"
                                        If bTekFl Then
                                            If m_ShaNew.Bd(ptn).KIN < 0 Then
                                                bKinErr = True
                                            End If
                                        End If
                                    Else
                                        KingakuFugou = "-"
                                        If bTekFl Then
                                            If m_ShaNew.Bd(ptn).KIN > 0 Then
                                                bKinErr = True
                                            End If
                                        End If
                                    End If

                                Case Else
                                    KingakuFugou = "0"
                                    If bTekFl Then
                                        If m_ShaNew.Bd(ptn).KIN <> 0 Then
                                            bKinErr = True
                                        End If
                                    End If
                            End Select
                        End If

                        ' A sign mismatch is a warning, not a hard error: Yes clears the position
                        ' and checking goes on, and No cancels with an empty message. The dialog
                        ' names the row's code description and LINE_NO.
                        If bKinErr Then
                            PO_ErrRow = DanBase + m_SpdInfo.Fld(1).Dan
                            PO_ErrCol = m_SpdInfo.Fld(1).Retu
                            Me.Enabled = True
                            Call HideEditor(False)

                            spd1.Focus()
                            Call ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                            rslt = MessageBox.Show( _
                                    "伝区が " & m_DenkuSha(DenkuIdx).DENKU_RM & " の場合、通常は" & vbCrLf & vbCrLf & _
                                    "   金額＝ " & KingakuFugou & vbCrLf & vbCrLf & _
                                    "で入力しておく必要があります。（行No＝" & m_ShaNew.Bd(ptn).LINE_NO & "）" & vbCrLf & _
                                    "このまま続行してもよろしいですか？", _
                                    C_GAMEN_NAME, _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            If rslt = System.Windows.Forms.DialogResult.Yes Then
                                PO_ErrRow = -1
                                PO_ErrCol = -1
                                PO_ErrMsg = ""
                            Else
                                PO_ErrMsg = ""
                                GoTo ErrCheck_2_Exit
                            End If
                        End If
                    End If
                End If

                '振込払の金額集計
                With m_ShaNew.Bd(ptn)
                    ' Rows marked DelChk are skipped. Only 310 and 380
                    ' count, and positive and negative amounts cancel. For example, 1000 and -1000
                    ' give 0, which the FB check below rejects.
                    Select Case .DENKU_CD
                        Case "310", "380"
                            If .DelChk = False Then FbKin += .KIN
                    End Select
                End With

                '相殺行の有無
                If MsgErrFl = False Then
                    ' MsgErrFl becomes True at the first row with code 318 and then stays True.
                    ' This test is outside the DelChk check, so rows marked deleted also set it.
                    Select Case m_ShaNew.Bd(ptn).DENKU_CD
                        Case "318"
                            MsgErrFl = True
                    End Select
                End If
            Next


            '明細行数チェック

            '2019/12/25
            If chkFbFl.Checked Then
                ' FbKin is the net total collected in the loop, so opposite amounts that cancel
                ' out fail here just as an all-zero slip does. The error points at the FB
                ' checkbox.
                If FbKin = 0 Then
                    PO_FocusCtl = chkFbFl
                    PO_ErrMsg = "FB作成区分がONの場合、振込払の金額が０のまま登録することはできません。"
                    GoTo ErrCheck_2_Exit
                End If
            End If

            ' For MaeFuri slips, only the first record's amount is required, reported at that
            ' record's Fld(7) cell. Other slips need between 1 and MaxNyuryokuCnt lines, as
            ' counted in m_BdTotal.
            If m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                '前振の場合

                If m_ShaNew.Bd(0).KIN = 0 Then
                    'GItem1：金額
                    PO_ErrRow = 0 + m_SpdInfo.Fld(7).Dan
                    PO_ErrCol = m_SpdInfo.Fld(7).Retu
                    PO_ErrMsg = "金額を入力して下さい。"

                    GoTo ErrCheck_2_Exit

                End If
            Else
                '前振以外の場合

                If m_BdTotal.LineCnt = 0 Then
                    '明細1行未入力

                    PO_ErrRow = 0 + m_SpdInfo.Fld(0).Dan
                    PO_ErrCol = m_SpdInfo.Fld(0).Retu
                    PO_ErrMsg = "明細を1行以上入力して下さい。"

                    GoTo ErrCheck_2_Exit
                End If
                ' The over-limit error points at Fld(1) of the last record in the spread.
                If m_BdTotal.LineCnt > MaxNyuryokuCnt Then
                    '明細数オーバー

                    PO_ErrRow = (m_ShaNew.Bd.Count - 1) * m_SpdInfo.DanSuu + m_SpdInfo.Fld(1).Dan
                    PO_ErrCol = m_SpdInfo.Fld(1).Retu
                    PO_ErrMsg = "明細が" & MaxNyuryokuCnt & "行を超えています。"

                    GoTo ErrCheck_2_Exit
                End If
            End If

            '相殺警告
            If MsgErrFl AndAlso m_Mode = MyMode.Edit_2 Then
                ' This notice only informs the user and does not change the result; it appears
                ' only in Edit_2 mode.
                MessageBox.Show(
                    "相殺支払の行を含む伝票を修正しようとしています。" & vbCrLf &
                    "相殺支払に対応する同時入金相殺伝票がある場合は、" & vbCrLf &
                    "その入金伝票についても同様に修正して下さい。",
                    C_GAMEN_NAME,
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' Reached only when no check jumped to the exit label and every warning was answered
            ' Yes.
            RtnCode = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the class name
            ' and "ErrCheck_2". The result stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod().ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod().Name
        End Try

' Both the normal path and every failed check end here.
ErrCheck_2_Exit:
        ErrCheck_2 = RtnCode

    End Function

#End Region

#Region "その他処理"

    ''' <summary>
    ''' Recomputes tax, net and accounting amounts for each row not marked DelChk. It gives sequence
    ''' numbers to rows that have none and rebuilds m_DoujiSousai with one entry per distinct
    ''' counterpart code found on rows with code 318. Returns 0 on success, or -255 with the
    ''' exception text and method name in PO_ErrMsg.
    ''' </summary>
    Private Function UpdateBdList(ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = -255
        Dim Seq As Integer = 0
        Dim i As Integer
        Dim nbd As New CLS_D81_Sha.gtypShaBd

        Try

            PO_ErrMsg = ""
            ' Slot 0 is left unused: the search and the appended entries start at index 1, so an
            ' empty list has Length 1.
            ReDim m_DoujiSousai(0)

            ' New rows are numbered after the original slip's highest sequence (Max_MEI_SEQ), so
            ' existing numbers stay unique. Every mode other than Add_2 takes this branch,
            ' DoujiSousai included.
            If m_Mode = MyMode.Add_2 Then
                Seq = 0
            Else
                Seq = m_ShaOld.Max_MEI_SEQ
            End If

            For i = 0 To m_ShaNew.Bd.Count - 1
                If m_ShaNew.Bd(i).DelChk = False Then
                    ' The row is worked on through nbd and assigned back to m_ShaNew.Bd(i) once
                    ' all of its fields are set.
                    nbd = m_ShaNew.Bd(i)

                    '消費税取得
                    Select Case nbd.DENKU_CD

                        ' For codes 311 and 381 the tax code is gunyKAZEI_URI_CD, and the rate is
                        ' looked up for the payment date. Both the amount and the unpaid part are
                        ' split into net and tax with Com07_Zeikbn.Uti. The split uses the
                        ' supplier's TAX_HSU_FL as the rounding mode.
                        Case "311", "381"

                            '2020/01/29
                            nbd.KAZEI_CD = gunyKAZEI_URI_CD
                            nbd.ZEIRIT = FK14_GetZeirit(m_Kazei, nbd.KAZEI_CD, txtDenYmd.Text)
                            Call COM07_CalcZeiOff(nbd.KIN, CDec(nbd.ZEIRIT), Com07_Zeikbn.Uti, CType(m_Sirsk.TAX_HSU_FL, Com07_RoundKbn), nbd.ZEIOFF, nbd.ZEI)
                            Call COM07_CalcZeiOff(nbd.MIHA_KIN, CDec(nbd.ZEIRIT), Com07_Zeikbn.Uti, CType(m_Sirsk.TAX_HSU_FL, Com07_RoundKbn), nbd.MIHA_ZEIOFF, nbd.MIHA_ZEI)

                        ' For codes 317, 318 and 387 the tax code depends on the supplier's
                        ' TAX_PROC_FL: gunyHIKZI_SIR_CD when it is Nasi, and gunyKAZEI_SIR_CD
                        ' otherwise.
                        Case "317", "318", "387"
                            If m_Sirsk.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi Then
                                nbd.KAZEI_CD = gunyKAZEI_SIR_CD
                            Else
                                nbd.KAZEI_CD = gunyHIKZI_SIR_CD
                            End If
                            nbd.ZEIRIT = FK14_GetZeirit(m_Kazei, nbd.KAZEI_CD, txtDenYmd.Text)
                            Call COM07_CalcZeiOff(nbd.KIN, CDec(nbd.ZEIRIT), Com07_Zeikbn.Uti, CType(m_Sirsk.TAX_HSU_FL, Com07_RoundKbn), nbd.ZEIOFF, nbd.ZEI)
                            Call COM07_CalcZeiOff(nbd.MIHA_KIN, CDec(nbd.ZEIRIT), Com07_Zeikbn.Uti, CType(m_Sirsk.TAX_HSU_FL, Com07_RoundKbn), nbd.MIHA_ZEIOFF, nbd.MIHA_ZEI)

                        ' Any other code carries no tax, so each net figure equals its gross
                        ' amount.
                        Case Else
                            nbd.KAZEI_CD = ""
                            nbd.ZEIRIT = 0
                            nbd.ZEIOFF = nbd.KIN
                            nbd.ZEI = 0
                            nbd.MIHA_ZEIOFF = nbd.MIHA_KIN
                            nbd.MIHA_ZEI = 0
                    End Select
                    ' The accounting figures are the totals minus the unpaid part. For example, in
                    ' the untaxed case, KIN 5000 and MIHA_KIN 2000 give KAIK_KIN 3000, KAIK_ZEIOFF
                    ' 3000 and KAIK_ZEI 0.
                    nbd.KAIK_KIN = nbd.KIN - nbd.MIHA_KIN
                    nbd.KAIK_ZEIOFF = nbd.ZEIOFF - nbd.MIHA_ZEIOFF
                    nbd.KAIK_ZEI = nbd.ZEI - nbd.MIHA_ZEI

                    '// 行№（重複しない）を発番しbdに設定（削除行はとばす）
                    If nbd.MEI_SEQ = 0 Then
                        ' Only rows with MEI_SEQ 0 get a number, and deleted rows use none. For
                        ' example, with Max_MEI_SEQ 7, two new rows get 8 and 9.
                        Seq = Seq + 1
                        nbd.MEI_SEQ = Seq
                    End If

                    '２行以上でも同時相殺が重複して入っていたら１回のみ
                    If nbd.DENKU_CD = "318" AndAlso
                                Trim(nbd.TOKSK_CD) <> "" Then

                        ' Matches on the trimmed counterpart code by a linear scan of the entries
                        ' filled so far.
                        Dim bMatch As Boolean = False

                        For j As Integer = 1 To m_DoujiSousai.Length - 1
                            If m_DoujiSousai(j).TOKSK_CD = Trim(nbd.TOKSK_CD) Then
                                bMatch = True
                                Exit For
                            End If
                        Next

                        If bMatch = False Then
                            Const DefaultCnt As Integer = 1
                            ' Grows the array by one and fills the new last slot. For example,
                            ' Length 1 becomes 2, and the first entry lands at index 1.
                            ReDim Preserve m_DoujiSousai(m_DoujiSousai.Length - 1 + DefaultCnt)
                            With m_DoujiSousai(m_DoujiSousai.Length - 1)
                                .TOKSK_CD = Trim(nbd.TOKSK_CD)
                                .TOKSK_RM = Trim(nbd.TOKSK_RM)
                            End With
                        End If

                    End If

                    m_ShaNew.Bd(i) = nbd
                End If
            Next

            ' Reached only when every row was processed without an exception.
            RtnCode = 0

        Catch ex As Exception
            ' As in ErrCheck_2, frame 0 names this method, and the result stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod().ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod().Name
        End Try

        UpdateBdList = RtnCode

    End Function

#End Region

End Class
