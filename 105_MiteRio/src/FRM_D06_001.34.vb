' Validates an order form before a new, changed or deleted document is saved. It checks the header
' controls first, then each detail line in m_JyuNew.Bd against its cells in spd1_Main, then the
' line count and the customer's credit position. Hard failures fill the ByRef outputs and return
' early, while checks switched by FK01 settings either block or ask a Yes/No question whose
' default is No. Each detail line spans m_SpdInfo.DanSuu spreadsheet rows, so error cells are
' found as line index times DanSuu plus a field's Dan offset. During a warning the form is
' re-enabled and the offending cell is opened in the editor, then the form is disabled again.
Option Explicit On

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001
#Region "チェック処理"
    ''' <summary>
    ''' チェック処理(新規登録・変更・削除(画面外))
    ''' </summary>
    ''' <param name="PO_FocusCtl">   (OUT)エラー時フォーカス設定コントロール</param>
    ''' <param name="PO_ErrRow">     (OUT)エラー場所行</param>
    ''' <param name="PO_ErrCol">     (OUT)エラー場所列</param>
    ''' <param name="PO_ErrMsg">     (OUT)エラーメッセージ</param>
    ''' <returns>チェック結果(0:正常、0以外:エラー)</returns>
    Private Function ErrCheck_2(ByRef PO_FocusCtl As Control, ByRef PO_ErrRow As Integer, ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Checks the header, every line not marked for deletion, the line count and the customer's
        ' credit limit, and stops at the first error. It returns FK02.C_OK only when every check
        ' passes or every warning is accepted. Otherwise it returns -255 with the focus control,
        ' or the spreadsheet row and column, to jump to. PO_ErrMsg may be empty when the user
        ' declined a warning. ret stays -255 until the last step, so every early Return means
        ' failure.
        Dim ret As Integer = -255
        ' Holds status codes from the lookups, and in the warning paths also the MessageBox
        ' answer, compared as a number.
        Dim sts As Integer
        ' Receives any documents that match the typed order number; only the status of that lookup
        ' is used, never the list contents.
        Dim lstJyu As New List(Of CLS_D06_Jyu.gtypJyuHd)
        ' First spreadsheet row of the current line: line index times m_SpdInfo.DanSuu.
        Dim DatIdx As Integer
        ' Position of the line's DENKU_CD in m_Denku; the sign checks run only when this is 0 or
        ' more.
        Dim DenkuIdx As Integer

        Try
            'エラー情報初期化
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            ' Both arrays shrink to a single element at the start of every run, which discards
            ' whatever an earlier run left in them.
            ReDim m_ZaikoChecked(0)
            ReDim m_ZaikoChecked_Lot(0)

            '運用情報取得
            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            ' Header checks run in screen order, so the first failing field decides where focus
            ' lands; Trim makes a name made only of spaces count as blank.
            If Trim(txtTokskNm1.Text) = "" Then
                PO_FocusCtl = txtTokskNm1
                PO_ErrMsg = "得意先名を入力して下さい。"
                Return ret
            End If

            '新規レコード追加処理前且つ手入力の場合
            If m_Mode = MyMode.Add_2 AndAlso
               m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                ' Reached only when adding with manual numbering (Nyuryoku); with other numbering
                ' methods the number box is not required here.
                If txtJyuNo.Text = "" Then
                    PO_FocusCtl = txtJyuNo
                    PO_ErrMsg = "受注Noを入力して下さい。"
                    Return ret
                End If

                '入力された受注Noが登録済みでないか確認
                With m_clsJyu.m_Joken
                    ' Initialize clears earlier search conditions, so the lookup is limited to
                    ' exactly the typed number, used as both the From and the To bound.
                    .Initialize()
                    .JyuNo_Fr = txtJyuNo.Text
                    .JyuNo_To = txtJyuNo.Text
                End With
                ' Status 15 means no document with this number exists, C_OK means a duplicate was
                ' found, and any other status ends the check with whatever PO_ErrMsg holds after
                ' the call.
                sts = m_clsJyu.GetDenpyoLst(lstJyu, PO_ErrMsg, True)
                Select Case sts
                    Case 15
                        '問題なし（存在しない受注No）
                    Case FK02.C_OK
                        ' A duplicate number is allowed only if the user answers Yes. On No, focus
                        ' returns to the number box and no message is set.
                        If MessageBox.Show("入力された受注Noは既に存在していますが、" & vbCr & vbLf & _
                                "この受注Noで新規伝票の登録を続行しますか？", _
                                C_GAMEN_NAME _
                                , MessageBoxButtons.YesNo _
                                , MessageBoxIcon.Question _
                                , MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                            '問題なし
                        Else
                            PO_FocusCtl = txtJyuNo
                            Return ret
                        End If
                    Case Else
                        '終了
                        Return ret
                End Select
            End If

            '変更モードの時
            '削除モードの時。
            If m_Mode = MyMode.Edit_2 OrElse
               m_Mode = MyMode.Delete_2 Then
                'GUNの受発注入力（最少）日付保存項目をチェック
                If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso
                   FK01.gunyINP_MIN_YMD_JYUHTU > m_JyuOld.DEN_YMD Then
                    ' In Edit_2 and Delete_2 the saved date of the document before editing
                    ' (m_JyuOld.DEN_YMD) must lie inside the allowed input range. Each bound
                    ' applies only when its setting is not blank, and the comparison is done on
                    ' strings.
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "変更前データの受注日が受発注入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、変更・削除できません"
                    Return ret
                End If

                'GUNの受発注入力（最大）日付保存項目をチェック
                If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso
                   m_JyuOld.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "変更前データの受注日が受発注入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、変更・削除できません"
                    Return ret
                End If
            End If
            '受注日付チェック
            If Not txtDenYmd.Value.HasValue Then
                ' The date controls are checked for a value first. The later range and order
                ' checks compare their Text as strings, which orders correctly only while both
                ' sides use one fixed-width digit format.
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "受注日を入力して下さい。"
                Return ret
            End If
            'GUNの受発注入力（最少）日付保存項目をチェック
            If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso
               FK01.gunyINP_MIN_YMD_JYUHTU > txtDenYmd.Text Then
                ' Unlike the pair above, these bounds apply to the date entered now, in every
                ' mode.
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "受注日には、受発注入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                Return ret
            End If

            'GUNの受発注入力（最大）日付保存項目をチェック
            If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso
               txtDenYmd.Text > FK01.gunyINP_MAX_YMD_JYUHTU Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "受注日には、受発注入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                Return ret
            End If

            '納期日付チェック
            If Not txtNoukiYmd.Value.HasValue Then
                PO_FocusCtl = txtNoukiYmd
                PO_ErrMsg = "納期を入力して下さい。"
                Return ret
            Else
                ' A delivery date equal to the order date passes; only a date strictly earlier
                ' than the order date is rejected.
                If txtNoukiYmd.Text < txtDenYmd.Text Then
                    PO_FocusCtl = txtNoukiYmd
                    PO_ErrMsg = "納期には受注日以降の日付を入力して下さい。"
                    Return ret
                End If
            End If

            '担当者コード
            If Trim(txtTanCd.Text) = "" Then
                PO_FocusCtl = txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                Return ret
            End If
            '伝票UPするPDFファイルがある場合、20MBを超えた場合エラーで処理を終了する。
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                ' The size limit applies only when the web report option is on, the upload box is
                ' ticked and a path is shown; an unticked box or an empty path skips it.
                If chkDenchoUpload.Checked Then
                    If lblFilePath.Text <> "" Then
                        ' FileInfo reads the length of the file at the label's path. If that file
                        ' does not exist, reading Length throws, and the Catch below turns the
                        ' exception into the error message.
                        Dim fbbc As New IO.FileInfo(lblFilePath.Text)
                        '20MBより大きかったら処理終了
                        If CDec(fbbc.Length / 1024 / 1024) > 20 Then
                            ' Length is in bytes and is divided by 1024 twice, so the limit is 20
                            ' MiB: exactly 20,971,520 bytes gives 20 and passes, and one more byte
                            ' fails. No control or cell is set for this error.
                            PO_ErrMsg = "アップロードできるファイルサイズは２０ＭＢまでです。処理を終了します"
                            Return ret
                        End If
                    End If
                End If
            End If

            ' Lines are visited in list order and the loop stops at the first blocking error, so
            ' later lines are not checked until earlier ones pass. Lines flagged DelChk skip every
            ' line check.
            For i = 0 To m_JyuNew.Bd.Count - 1
                ' Example: with DanSuu = 2, the line at index 3 starts at row 6, and a field whose
                ' Dan is 1 sits on row 7.
                DatIdx = i * m_SpdInfo.DanSuu

                '削除チェックを入れていない場合は、明細の入力チェックを行う
                If m_JyuNew.Bd(i).DelChk = False Then

                    '伝区インデックスの取得
                    DenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, m_JyuNew.Bd(i).DENKU_CD)
                    ' These flags record whether each quantity, price and amount cell of this line
                    ' can be edited right now. The sign checks further down judge only editable
                    ' cells, so a locked cell never raises a sign warning.
                    Dim JurEnb As Boolean = SpdComm.GetCellState_Editable(spd1_Main, DatIdx + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu)
                    Dim SurEnb As Boolean = SpdComm.GetCellState_Editable(spd1_Main, DatIdx + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu)
                    Dim GenTankaEnb As Boolean = SpdComm.GetCellState_Editable(spd1_Main, DatIdx + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu)
                    Dim TankaEnb As Boolean = SpdComm.GetCellState_Editable(spd1_Main, DatIdx + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu)
                    Dim GenKinEnb As Boolean = SpdComm.GetCellState_Editable(spd1_Main, DatIdx + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu)
                    Dim KinEnb As Boolean = SpdComm.GetCellState_Editable(spd1_Main, DatIdx + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu)
                    '商品コードは仕入れ時は必須入力
                    Select Case Trim(m_JyuNew.Bd(i).DENKU_CD)
                        ' For these nine DENKU_CD values an item code is required. Other codes may
                        ' leave it blank, and a blank code skips the master lookup below.
                        Case "410", "420", "430", _
                             "412", "422", "432", _
                             "413", "423", "433"
                            If Trim(m_JyuNew.Bd(i).HIN_CD) = "" Then
                                PO_ErrRow = DatIdx + m_SpdInfo.Fld(3).Dan
                                PO_ErrCol = m_SpdInfo.Fld(3).Retu
                                PO_ErrMsg = "商品コードを入力して下さい。"
                                Return ret
                            End If
                    End Select

                    '商品コードは入力されていればマスター存在するものしか認めない
                    If m_JyuNew.Bd(i).HIN_CD.Trim <> "" Then
                        ' A non-blank code must be found in the item master with all usage kinds
                        ' allowed. Status 15 gets its own message.
                        sts = FK02.FK02_Search_Hin(m_JyuNew.Bd(i).HIN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                        Select Case sts
                            Case FK02.C_OK
                                'do nothing
                            Case Else
                                PO_ErrRow = DatIdx + m_SpdInfo.Fld(3).Dan
                                PO_ErrCol = m_SpdInfo.Fld(3).Retu
                                If sts = 15 Then
                                    PO_ErrMsg = "この商品コードは他の端末により割り込み削除されました。"
                                End If
                                Return ret
                        End Select
                        '仕入経費用商品チェック
                        If FK02.gusrFK02_Hin.SYOKEIHI_FL = CLS_M52_Hin.enmFindSyokeihiKbn.Syokeihi Then
                            '仕入経費用商品は受注伝票では使用不能
                            PO_ErrRow = DatIdx + m_SpdInfo.Fld(3).Dan
                            ' The cost-expense flag is read from FK02.gusrFK02_Hin straight after
                            ' this line's code is looked up, and items flagged Syokeihi are
                            ' refused on this document.
                            PO_ErrCol = m_SpdInfo.Fld(3).Retu
                            PO_ErrMsg = "この商品コードは仕入経費用商品のため、受注伝票では入力できません。"
                            Return ret
                        End If
                    End If

                    '仕入系の時の入力チェック
                    Select Case Trim(m_JyuNew.Bd(i).DENKU_CD)
                        ' For codes 420 and 410 the line's own delivery date is required and must
                        ' not be earlier than the header order date; an equal date passes.
                        Case "420", "410"
                            '仕入系の時は納期を入力必須とする
                            If Trim(m_JyuNew.Bd(i).NOUKI_YMD) = "" Then
                                PO_ErrRow = DatIdx + m_SpdInfo.Fld(10).Dan
                                PO_ErrCol = m_SpdInfo.Fld(10).Retu
                                PO_ErrMsg = "明細納期を入力して下さい。"
                                Return ret
                            Else
                                If m_JyuNew.Bd(i).NOUKI_YMD < txtDenYmd.Text Then
                                    PO_ErrRow = DatIdx + m_SpdInfo.Fld(10).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(10).Retu
                                    PO_ErrMsg = "明細納期には受注日以降の日付を入力して下さい。"
                                    Return ret
                                End If
                            End If
                    End Select

                    '倉庫管理ありで在庫管理要の商品の時、倉庫必須
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        '伝区により入力チェックを行う
                        If m_JyuNew.Bd(i).Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                            ' A warehouse is required only when the warehouse feature is on, the
                            ' item needs stock control, the line has no warehouse and its code is
                            ' 410, 420 or 430. Any other code passes with a blank warehouse.
                            If m_JyuNew.Bd(i).SOUKO_CD.Trim = "" Then
                                'マスタが在庫管理要の時、倉庫必須
                                Select Case Trim(m_JyuNew.Bd(i).DENKU_CD)
                                    Case "410", "420", "430" '仕入系または品代振替出庫の時
                                        PO_ErrRow = DatIdx + m_SpdInfo.Fld(6).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(6).Retu
                                        PO_ErrMsg = "この明細の商品は在庫管理要否＝要のため、倉庫を入力して下さい。"
                                        Return ret
                                End Select
                            End If
                        End If
                    End If

                    '仕入入力時は入荷ロットより前の伝票を入力した場合、警告を出す
                    Select Case Trim(m_JyuNew.Bd(i).DENKU_CD)
                        ' For lot items on 410 or 420 lines, an order date earlier than the lot's
                        ' receipt date LOT_IN_YMD raises a warning, never a hard error. An equal
                        ' or later order date passes without a question.
                        Case "410", "420"
                            If m_JyuNew.Bd(i).Hin_LOT_FL = FKDef.genmLotFl.Lot Then
                                If txtDenYmd.Text < m_JyuNew.Bd(i).LOT_IN_YMD Then
                                    'エラー行優先セット
                                    PO_ErrRow = DatIdx + m_SpdInfo.Fld(8).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(8).Retu
                                    '画面制御　コントロール
                                    Me.Enabled = True
                                    ' Warning pattern used throughout: re-enable the form, focus
                                    ' the spreadsheet and open the editor on the error cell so the
                                    ' user sees the line, then disable the form after the answer.
                                    ' On Yes the row and column go back to -1 so that no later
                                    ' step jumps to this cell. On No the method returns with the
                                    ' cell set and an empty message.
                                    HideEditor(False)
                                    spd1.Focus()
                                    ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                    sts = MessageBox.Show("指定されているロットの入庫日が伝票日付より後の日付になっています。" & vbCr & vbLf & vbCr & vbLf & _
                                                          "このまま続行してもよろしいですか？", _
                                                          C_GAMEN_NAME _
                                                          , MessageBoxButtons.YesNo _
                                                          , MessageBoxIcon.Question _
                                                          , MessageBoxDefaultButton.Button2)
                                    Me.Enabled = False
                                    PO_ErrMsg = ""
                                    If sts = MsgBoxResult.Yes Then
                                        'エラー行優先初期化
                                        PO_ErrRow = -1
                                        PO_ErrCol = -1
                                        '続行時は次の処理へ(No、Cancelの場合は、エラー場所へのフォーカスセットを行いエラー処理終了)
                                    Else
                                        Return ret
                                    End If
                                End If
                            End If
                    End Select

                    '課税区分のチェック
                    If m_JyuNew.Bd(i).KAZEI_CD <> "" Then
                        Dim KazeiUri As Boolean = False
                        Dim SeKou As String = ""
                        Dim NoukiYmd As String = ""
                        Dim Max As Integer
                        Dim j As Integer
                        ' Uses the line's own delivery date, and falls back to the header delivery
                        ' date when the line has none.
                        NoukiYmd = m_JyuNew.Bd(i).NOUKI_YMD.Trim
                        If NoukiYmd = "" Then
                            NoukiYmd = txtNoukiYmd.Text.Trim
                        End If
                        ' Finds the line's tax code in m_KazeiUri and stops at the first match,
                        ' taking its MinSEKOU and whether it is in use. If no entry matches,
                        ' KazeiUri stays False, so the not-in-use warning is raised, and SeKou
                        ' stays empty.
                        Max = m_KazeiUri.Length - 1
                        For j = 0 To Max
                            If m_JyuNew.Bd(i).KAZEI_CD = m_KazeiUri(j).KAZEI Then
                                SeKou = m_KazeiUri(j).MinSEKOU
                                If m_KazeiUri(j).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                                    KazeiUri = True
                                End If
                                Exit For
                            End If
                        Next 'j
                        '使用しない区分だった時
                        If KazeiUri = False Then
                            ' A tax code that is not in use is only a warning; answering Yes lets
                            ' the line go on to the start-date check.
                            PO_ErrRow = DatIdx + m_SpdInfo.Fld(3).Dan
                            PO_ErrCol = m_SpdInfo.Fld(3).Retu
                            Me.Enabled = True
                            HideEditor(False)
                            spd1.Focus()
                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                            sts = MessageBox.Show("課税区分が「使用しない」に設定されています。" & vbCr & vbLf & vbCr & vbLf & _
                                                "このまま続行してもよろしいですか？", _
                                                C_GAMEN_NAME _
                                                , MessageBoxButtons.YesNo _
                                                , MessageBoxIcon.Question _
                                                , MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            PO_ErrMsg = ""
                            If sts = MsgBoxResult.Yes Then
                                'エラー行優先初期化
                                PO_ErrRow = -1
                                PO_ErrCol = -1
                                '続行時は次の処理へ(No、Cancelの場合は、エラー場所へのフォーカスセットを行いエラー処理終了)
                            Else
                                Return ret
                            End If
                        End If

                        '施工日は納期日以前でないといけない
                        If NoukiYmd < SeKou Then
                            ' The delivery date must not be earlier than the tax code's start
                            ' date: delivery one day before that start is rejected, and delivery
                            ' on the start day passes. When SeKou is empty, no date string
                            ' compares below it, so the check passes.
                            PO_ErrRow = DatIdx + m_SpdInfo.Fld(31).Dan
                            PO_ErrCol = m_SpdInfo.Fld(31).Retu
                            PO_ErrMsg = "指定した税区分の施工日(" & Com06.Com06_DayFmt(SeKou) & ")より納期が古い日付になっているため、登録できません。"
                            Return ret
                        End If

                        '税処理区分が「税計算なし」のときは課税対象の税区分は登録不可
                        If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                            ' When the target's tax processing is Nasi, any line whose tax rate is
                            ' not zero is rejected, whatever its start date.
                            If m_JyuNew.Bd(i).ZEIRIT <> 0 Then
                                PO_ErrRow = DatIdx + m_SpdInfo.Fld(31).Dan
                                PO_ErrCol = m_SpdInfo.Fld(31).Retu
                                PO_ErrMsg = "税処理区分が「税計算なし」の場合は課税対象の税区分を登録できません。"
                                Return ret
                            End If
                        End If
                    End If

                    '倉庫の在庫チェック
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        ' Stock is checked only when the warehouse feature is on, a warehouse is
                        ' entered, the stock-check setting is not Nasi and the code is 410, 420 or
                        ' 430.
                        If Trim(m_JyuNew.Bd(i).SOUKO_CD) <> "" Then
                            If FK01.gunyCHECK_ZAIKO <> FKDef.genmCheck3Type.Nasi Then
                                '伝票区分が発注、仕入、品代振替の時在庫取得日を設定
                                Select Case Trim(m_JyuNew.Bd(i).DENKU_CD)
                                    Case "410", "420", "430"
                                        ' The stock date starts as m_KjnDate.ZaikoKjnYmd and is
                                        ' replaced by the line's delivery date when that is filled
                                        ' in.
                                        Dim CheckYMD As String = m_KjnDate.ZaikoKjnYmd
                                        If m_JyuNew.Bd(i).NOUKI_YMD.Trim <> "" Then
                                            CheckYMD = m_JyuNew.Bd(i).NOUKI_YMD
                                        End If
                                        ' For lot items the chosen lot is checked first, using the
                                        ' line's NOUKI_YMD as it stands rather than CheckYMD. C_OK
                                        ' jumps to OKZaikoLot, 100 and 200 fall through to the
                                        ' shortage handling, and any other status jumps to
                                        ' NGZaikoLot, keeping the check's message.
                                        If m_JyuNew.Bd(i).Hin_LOT_FL = FKDef.genmLotFl.Lot Then
                                            '在庫チェック（ロットの指定あり）
                                            Dim Bd As CLS_D06_Jyu.gtypJyuBd = m_JyuNew.Bd(i)
                                            sts = ZaikoCheckLot(Bd.SOUKO_CD, Bd.SOUKO_RM, Bd.HIN_CD, Bd.LOT_RENBAN, Bd.NOUKI_YMD, PO_ErrMsg)
                                            Bd = Nothing
                                            Select Case sts
                                                Case FK02.C_OK
                                                    GoTo OKZaikoLot
                                                Case 100, 200
                                                    '在庫不足時は下の処理へ
                                                Case Else
                                                    GoTo NGZaikoLot
                                            End Select
                                            ' On a shortage the stock setting decides: Warning
                                            ' asks with the message from ZaikoCheckLot and carries
                                            ' on after Yes, while the other setting returns at
                                            ' once with that message and the cell set.
                                            If FK01.gunyCHECK_ZAIKO = FKDef.genmCheck3Type.Warning Then
                                                PO_ErrRow = DatIdx + m_SpdInfo.Fld(3).Dan
                                                PO_ErrCol = m_SpdInfo.Fld(3).Retu
                                                '画面制御　コントロール
                                                Me.Enabled = True
                                                HideEditor(False)
                                                spd1.Focus()
                                                ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                                sts = MessageBox.Show(PO_ErrMsg & vbCr & vbLf & vbCr & vbLf & _
                                                                      "このまま続行してもよろしいですか？", _
                                                                      C_GAMEN_NAME _
                                                                      , MessageBoxButtons.YesNo _
                                                                      , MessageBoxIcon.Question _
                                                                      , MessageBoxDefaultButton.Button2)
                                                Me.Enabled = False
                                                PO_ErrMsg = ""
                                                If sts = MsgBoxResult.Yes Then
                                                    'エラー行優先初期化
                                                    PO_ErrRow = -1
                                                    PO_ErrCol = -1
                                                    '続行時は次の処理へ(No、Cancelの場合は、エラー場所へのフォーカスセットを行いエラー処理終了)
                                                    GoTo OKZaikoLot
                                                Else
                                                    Return ret
                                                End If
                                            Else
                                                PO_ErrRow = DatIdx + m_SpdInfo.Fld(3).Dan
                                                PO_ErrCol = m_SpdInfo.Fld(3).Retu
                                                Return ret
                                            End If
' Reached only by GoTo from the status check above. Both branches of the warning block end in GoTo
' or Return, so control never falls into this label.
NGZaikoLot:
                                            PO_ErrRow = DatIdx + m_SpdInfo.Fld(3).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(3).Retu
                                            Return ret
                                        End If
' Non-lot items arrive here directly. The general stock check also runs for lot items when
' JYU_PRIORITY_YUKOZAIKO is non-zero or LOT_RENBAN is 0, so a lot item that passed its lot check
' can still stop here.
OKZaikoLot:
                                        '在庫チェック（ロットを指定していない場合、もしくは、全商品在庫引き落とすの場合）
                                        '在庫数が入力した数の以下でないかを確認
                                        If m_JyuNew.Bd(i).Hin_LOT_FL <> FKDef.genmLotFl.Lot OrElse _
                                           FK01.gunyJYU_PRIORITY_YUKOZAIKO <> 0 OrElse _
                                           m_JyuNew.Bd(i).LOT_RENBAN = 0 Then

                                            ' This check uses CheckYMD, so a line without its own
                                            ' delivery date is checked at m_KjnDate.ZaikoKjnYmd.
                                            ' Its status handling mirrors the lot check.
                                            Dim Bd As CLS_D06_Jyu.gtypJyuBd = m_JyuNew.Bd(i)
                                            sts = ZaikoCheck(Bd.SOUKO_CD, Bd.SOUKO_RM, Bd.HIN_CD, CheckYMD, PO_ErrMsg)
                                            Bd = Nothing
                                            Select Case sts
                                                Case FK02.C_OK
                                                    GoTo OKZaiko
                                                Case 100, 200
                                                    '在庫不足時は下の処理へ
                                                Case Else
                                                    GoTo NGZaiko
                                            End Select
                                            If FK01.gunyCHECK_ZAIKO = FKDef.genmCheck3Type.Warning Then
                                                PO_ErrRow = DatIdx + m_SpdInfo.Fld(3).Dan
                                                PO_ErrCol = m_SpdInfo.Fld(3).Retu
                                                '画面制御　コントロール
                                                Me.Enabled = True
                                                HideEditor(False)
                                                spd1.Focus()
                                                ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                                sts = MessageBox.Show(PO_ErrMsg & vbCr & vbLf & vbCr & vbLf & _
                                                                      "このまま続行してもよろしいですか？", _
                                                                      C_GAMEN_NAME _
                                                                      , MessageBoxButtons.YesNo _
                                                                      , MessageBoxIcon.Question _
                                                                      , MessageBoxDefaultButton.Button2)
                                                Me.Enabled = False
                                                PO_ErrMsg = ""
                                                If sts = MsgBoxResult.Yes Then
                                                    'エラー行優先初期化
                                                    PO_ErrRow = -1
                                                    PO_ErrCol = -1
                                                    '続行時は次の処理へ(No、Cancelの場合は、エラー場所へのフォーカスセットを行いエラー処理終了)
                                                    GoTo OKZaiko
                                                Else
                                                    Return ret
                                                End If
                                            Else
                                                PO_ErrRow = DatIdx + m_SpdInfo.Fld(3).Dan
                                                PO_ErrCol = m_SpdInfo.Fld(3).Retu
                                                Return ret
                                            End If
' Like NGZaikoLot, reached only by GoTo for a status other than C_OK, 100 or 200.
NGZaiko:
                                            PO_ErrRow = DatIdx + m_SpdInfo.Fld(3).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(3).Retu
                                            Return ret
                                        End If
                                End Select
                            End If
                        End If
                    End If
' Every line that is not flagged for deletion reaches this point, whether or not a stock check
' ran. GoTo OKZaiko skips the rest of the warehouse block after a passed or accepted check.
OKZaiko:

                    '入力チェック（伝区に応じた符号と異なる場合、警告）
                    '伝区CDインデックスが設定済み(＝0以上)の場合チェックを行う
                    If DenkuIdx >= 0 Then
                        ' The three sign strings exist only to show in the warning what the code
                        ' expects. SignErr collects any mismatch in quantity, price or amount, so
                        ' one warning covers the whole line.
                        Dim SignErr As Boolean = False
                        Dim SuuSign As String
                        Dim TankaSigh As String
                        Dim KinSign As String
                        ' For quantities, Plus rejects a negative value, Minus rejects a positive
                        ' one and any other setting requires zero; a value of 0 passes under both
                        ' Plus and Minus.
                        Select Case m_Denku(DenkuIdx).SUR_FUGO
                            Case FKDef.genmFugoHenkan.Plus
                                SuuSign = "+"
                                If JurEnb AndAlso m_JyuNew.Bd(i).JUR < 0 Then
                                    SignErr = True
                                End If
                                If SurEnb AndAlso m_JyuNew.Bd(i).SUR < 0 Then
                                    SignErr = True
                                End If
                            Case FKDef.genmFugoHenkan.Minus
                                SuuSign = "-"
                                If JurEnb AndAlso m_JyuNew.Bd(i).JUR > 0 Then
                                    SignErr = True
                                End If
                                If SurEnb AndAlso m_JyuNew.Bd(i).SUR > 0 Then
                                    SignErr = True
                                End If
                            Case Else
                                SuuSign = "0"
                                If JurEnb AndAlso m_JyuNew.Bd(i).JUR <> 0 Then
                                    SignErr = True
                                End If
                                If SurEnb AndAlso m_JyuNew.Bd(i).SUR <> 0 Then
                                    SignErr = True
                                End If
                        End Select
                        ' Unit price and cost price follow the same three-way rule, using
                        ' TANKA_FUGO.
                        Select Case m_Denku(DenkuIdx).TANKA_FUGO
                            Case FKDef.genmFugoHenkan.Plus
                                TankaSigh = "+"
                                If GenTankaEnb AndAlso m_JyuNew.Bd(i).GENTANKA < 0 Then
                                    SignErr = True
                                End If
                                If TankaEnb AndAlso m_JyuNew.Bd(i).TANKA < 0 Then
                                    SignErr = True
                                End If
                            Case FKDef.genmFugoHenkan.Minus
                                TankaSigh = "-"
                                If GenTankaEnb AndAlso m_JyuNew.Bd(i).GENTANKA > 0 Then
                                    SignErr = True
                                End If
                                If TankaEnb AndAlso m_JyuNew.Bd(i).TANKA > 0 Then
                                    SignErr = True
                                End If
                            Case Else
                                TankaSigh = "0"
                                If GenTankaEnb AndAlso m_JyuNew.Bd(i).GENTANKA <> 0 Then
                                    SignErr = True
                                End If
                                If TankaEnb AndAlso m_JyuNew.Bd(i).TANKA <> 0 Then
                                    SignErr = True
                                End If
                        End Select
                        '数量・単価の符号のどちらかが0の時は、金額の符号で判断する
                        If m_Denku(DenkuIdx).SUR_FUGO = 0 OrElse _
                            m_Denku(DenkuIdx).TANKA_FUGO = 0 Then
                            ' When either the quantity or the price sign is 0, the amount sign
                            ' comes straight from KNG_FUGO and is applied with the same rule to
                            ' the cost (GEN_ZEIOFF) and the amount (KIN).
                            Select Case m_Denku(DenkuIdx).KNG_FUGO
                                Case FKDef.genmFugoHenkan.Plus
                                    KinSign = "+"
                                    If GenKinEnb AndAlso m_JyuNew.Bd(i).GEN_ZEIOFF < 0 Then
                                        SignErr = True
                                    End If
                                    If KinEnb AndAlso m_JyuNew.Bd(i).KIN < 0 Then
                                        SignErr = True
                                    End If
                                Case FKDef.genmFugoHenkan.Minus
                                    KinSign = "-"
                                    If GenKinEnb AndAlso m_JyuNew.Bd(i).GEN_ZEIOFF > 0 Then
                                        SignErr = True
                                    End If
                                    If KinEnb AndAlso m_JyuNew.Bd(i).KIN > 0 Then
                                        SignErr = True
                                    End If
                                Case Else
                                    KinSign = "0"
                                    If GenKinEnb AndAlso m_JyuNew.Bd(i).GEN_ZEIOFF <> 0 Then
                                        SignErr = True
                                    End If
                                    If KinEnb AndAlso m_JyuNew.Bd(i).KIN <> 0 Then
                                        SignErr = True
                                    End If
                            End Select
                        Else
                            ' Otherwise a Plus or Minus KNG_FUGO does not give the sign itself:
                            ' the expected amount sign comes from multiplying the other two signs,
                            ' and any other KNG_FUGO requires zero amounts.
                            Select Case m_Denku(DenkuIdx).KNG_FUGO
                                Case FKDef.genmFugoHenkan.Plus, FKDef.genmFugoHenkan.Minus
                                    ' A product of exactly 1 expects amounts that are not
                                    ' negative, and any other product expects amounts that are not
                                    ' positive. For example, SUR_FUGO = -1 and TANKA_FUGO = -1
                                    ' give 1, so a negative KIN in an editable cell is a mismatch.
                                    If m_Denku(DenkuIdx).SUR_FUGO * m_Denku(DenkuIdx).TANKA_FUGO = 1 Then
                                        KinSign = "+"
                                        If GenKinEnb AndAlso m_JyuNew.Bd(i).GEN_ZEIOFF < 0 Then
                                            SignErr = True
                                        End If
                                        If KinEnb AndAlso m_JyuNew.Bd(i).KIN < 0 Then
                                            SignErr = True
                                        End If
                                    Else
                                        KinSign = "-"
                                        If GenKinEnb AndAlso m_JyuNew.Bd(i).GEN_ZEIOFF > 0 Then
                                            SignErr = True
                                        End If
                                        If KinEnb AndAlso m_JyuNew.Bd(i).KIN > 0 Then
                                            SignErr = True
                                        End If
                                    End If
                                Case Else
                                    KinSign = "0"
                                    If GenKinEnb AndAlso m_JyuNew.Bd(i).GEN_ZEIOFF <> 0 Then
                                        SignErr = True
                                    End If
                                    If KinEnb AndAlso m_JyuNew.Bd(i).KIN <> 0 Then
                                        SignErr = True
                                    End If
                            End Select
                        End If
                        '行エラー有の時
                        If SignErr = True Then
                            ' The warning points at field 1 of the line and quotes its LINE_NO.
                            ' Here PO_ErrMsg is cleared on both answers, after the dialog rather
                            ' than before it.
                            PO_ErrRow = DatIdx + m_SpdInfo.Fld(1).Dan
                            PO_ErrCol = m_SpdInfo.Fld(1).Retu
                            '画面制御　コントロール
                            Me.Enabled = True
                            HideEditor(False)
                            spd1.Focus()
                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                            sts = MessageBox.Show("伝区が " & m_Denku(DenkuIdx).DENKU_RM & " の場合、通常は" & vbCr & vbLf & vbCr & vbLf & _
                                                  "   重量･数量＝ " & SuuSign & " 、単価･原単価＝ " & TankaSigh & " 、金額･原価＝ " & KinSign & _
                                                  vbCr & vbLf & vbCr & vbLf & "で入力しておく必要があります。（行No＝" & m_JyuNew.Bd(i).LINE_NO & "）" & vbCr & vbLf & _
                                                  "このまま続行してもよろしいですか？", _
                                                  C_GAMEN_NAME _
                                                  , MessageBoxButtons.YesNo _
                                                  , MessageBoxIcon.Question _
                                                  , MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            If sts = MsgBoxResult.Yes Then
                                'エラー行優先初期化
                                PO_ErrRow = -1
                                PO_ErrCol = -1
                                PO_ErrMsg = ""
                                '続行時は次の処理へ(No、Cancelの場合は、エラー場所へのフォーカスセットを行いエラー処理終了)
                            Else
                                PO_ErrMsg = ""
                                Return ret
                            End If
                        End If
                    End If

                    '原価割れチェック(仕入または振替時)
                    Select Case Trim(m_JyuNew.Bd(i).DENKU_CD)
                        ' Cost check for codes 410, 420 and 430 when the setting is not Nasi: a
                        ' cost above the sales amount, for example GEN_ZEIOFF 1,200 against KIN
                        ' 1,000, warns or blocks, while equal values pass.
                        Case "410", "420", "430"
                            If FK01.gunyCHECK_GENKAWARE <> FKDef.genmCheck3Type.Nasi Then
                                If m_JyuNew.Bd(i).GEN_ZEIOFF > m_JyuNew.Bd(i).KIN Then
                                    '原価￥＞売上￥
                                    If FK01.gunyCHECK_GENKAWARE = FKDef.genmCheck3Type.Warning Then
                                        ' Warning mode asks and carries on after Yes. The other
                                        ' mode returns with a message naming the line number and
                                        ' points at field 23.
                                        PO_ErrRow = DatIdx + m_SpdInfo.Fld(23).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(23).Retu
                                        '画面制御　コントロール
                                        Me.Enabled = True
                                        HideEditor(False)
                                        spd1.Focus()
                                        ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                        sts = MessageBox.Show("受注原価が受注金額を超えています。（行No＝" & m_JyuNew.Bd(i).LINE_NO & "）" & vbCr & vbLf & _
                                                              "このまま続行してもよろしいですか？", _
                                                              C_GAMEN_NAME _
                                                              , MessageBoxButtons.YesNo _
                                                              , MessageBoxIcon.Question _
                                                              , MessageBoxDefaultButton.Button2)
                                        Me.Enabled = False
                                        PO_ErrMsg = ""
                                        If sts = MsgBoxResult.Yes Then
                                            'エラー行優先初期化
                                            PO_ErrRow = -1
                                            PO_ErrCol = -1
                                            '続行時は次の処理へ(No、Cancelの場合は、エラー場所へのフォーカスセットを行いエラー処理終了)
                                        Else
                                            Return ret
                                        End If
                                    Else
                                        PO_ErrRow = DatIdx + m_SpdInfo.Fld(23).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(23).Retu
                                        PO_ErrMsg = "受注原価が受注金額を超えています。（行No＝" & m_JyuNew.Bd(i).LINE_NO & "）"
                                        Return ret
                                    End If
                                End If
                            End If
                    End Select

                End If
            Next

            ' Counted from m_BdTotal.LineCnt rather than from the loop, and only after every line
            ' has passed. Zero lines points at the first line's item-code cell; more than 200, for
            ' example 201, points at field 1 of the last entry in m_JyuNew.Bd.
            If m_BdTotal.LineCnt = 0 Then
                PO_ErrRow = 0 + m_SpdInfo.Fld(3).Dan
                PO_ErrCol = m_SpdInfo.Fld(3).Retu
                PO_ErrMsg = "明細を1行以上入力して下さい。"
                Return ret
            ElseIf m_BdTotal.LineCnt > 200 Then
                PO_ErrRow = (m_JyuNew.Bd.Count - 1) * m_SpdInfo.DanSuu + m_SpdInfo.Fld(1).Dan
                PO_ErrCol = m_SpdInfo.Fld(1).Retu
                PO_ErrMsg = "明細が" & 200 & "行を超えています。"
                Return ret
            End If

            '------------------------------------------------------------------------------------------------------------------------------
            '与信限度額のチェック
            'm_Seqsk.YSN_T_DAYかm_Seqsk.YSN_R_DAYに値があれば、得意先に与信限度額が設定されていると判断する。
            '掛売り・前受けの得意先のみチェックを行う。（GENKAKE_FL)
            '
            If m_Seqsk.YSN_T_DAY.Trim <> "" OrElse m_Seqsk.YSN_R_DAY.Trim <> "" Then
                ' The credit check runs only when the customer has either limit-day field filled,
                ' the check setting is not Nasi and the target's GENKAKE_FL is Kake or Mae.
                If FK01.gunyCHECK_YOSINGAKU <> FKDef.genmCheck3Type.Nasi Then
                    If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Kake OrElse m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Mae Then
                        '与信限度額のチェックを行う
                        Dim Saiken As New FK20.typFK20Saiken
                        Dim statuschk As String = ""

                        sts = GetSaikenInfo(False, Saiken)
                        ' Status 15 skips the credit comparison, C_OK compares the figures, and
                        ' any other status returns with no control or cell set.
                        Select Case sts
                            Case 15
                                '問題なし、次の処理へ続行
                            Case FK02.C_OK
                                ' With JYU_YOSHIN_CHECK = 0, JunUrikkSaiken is compared; any other
                                ' value compares EigyoSaiken. Only a figure strictly above
                                ' YsnLimGak triggers, so a figure equal to the limit passes.
                                If FK01.gunyJYU_YOSHIN_CHECK = 0 Then
                                    '純売掛債権額 と 与信限度額をチェック
                                    If Saiken.JunUrikkSaiken > Saiken.YsnLimGak Then

                                        statuschk = ""
                                        ' The message opens with YsnLimDay formatted with slashes
                                        ' when it is set, or with the current-time wording when it
                                        ' is blank. It then shows the figure with thousands
                                        ' separators, so 1234567 appears as 1,234,567.
                                        If Saiken.YsnLimDay.Trim() = "" Then
                                            statuschk = "現在の"
                                        Else
                                            statuschk = Com06.ToYMDFormat(Saiken.YsnLimDay, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + " までの"
                                        End If

                                        statuschk = statuschk & _
                                            "登録済み伝票の純売掛債権額は" & vbCr & vbLf & _
                                            Format(Saiken.JunUrikkSaiken, "#,##0") & "円です。"

                                        ' Warning mode asks and carries on after Yes. The other
                                        ' mode blocks with a message telling the user to raise the
                                        ' limit in the customer registration screen.
                                        If FK01.gunyCHECK_YOSINGAKU = FKDef.genmCheck3Type.Warning Then

                                            If MessageBox.Show(statuschk & vbCr & vbLf & _
                                                               vbCr & vbLf & "純売掛債権が与信限度額を超えています。" & vbCr & vbLf & _
                                                               "このまま続行してもよろしいですか？", _
                                                                C_GAMEN_NAME _
                                                                , MessageBoxButtons.YesNo _
                                                                , MessageBoxIcon.Question _
                                                                , MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                                '問題なし、次の処理へ続行
                                            Else
                                                Return ret
                                            End If
                                        Else
                                            PO_ErrMsg = statuschk & vbCr & vbLf & _
                                                        vbCr & vbLf & "純売掛債権が与信限度額を超えていますので登録できません。" & vbCr & vbLf & _
                                                        "この画面を一旦終了し、[メニュー]→[得意先登録]で与信限度額を増額して下さい。"
                                            Return ret
                                        End If


                                    End If

                                Else
                                    '営業債権額 と 与信限度額をチェック
                                    If Saiken.EigyoSaiken > Saiken.YsnLimGak Then

                                        ' Builds the message and chooses between warning and
                                        ' blocking as in the branch above, using EigyoSaiken.
                                        statuschk = ""
                                        If Saiken.YsnLimDay.Trim() = "" Then
                                            statuschk = "現在の"
                                        Else
                                            statuschk = Com06.ToYMDFormat(Saiken.YsnLimDay, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + " までの"
                                        End If

                                        statuschk = statuschk & _
                                            "登録済み伝票の営業債権額は" & vbCr & vbLf & _
                                            Format(Saiken.EigyoSaiken, "#,##0") & "円です。"

                                        If FK01.gunyCHECK_YOSINGAKU = FKDef.genmCheck3Type.Warning Then

                                            If MessageBox.Show(statuschk & vbCr & vbLf & _
                                                               vbCr & vbLf & "営業債権額が与信限度額を超えています。" & vbCr & vbLf & _
                                                               "このまま続行してもよろしいですか？", _
                                                                C_GAMEN_NAME _
                                                                , MessageBoxButtons.YesNo _
                                                                , MessageBoxIcon.Question _
                                                                , MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                                '問題なし、次の処理へ続行
                                            Else
                                                Return ret
                                            End If
                                        Else
                                            PO_ErrMsg = statuschk & vbCr & vbLf & _
                                                        vbCr & vbLf & "営業債権額が与信限度額を超えていますので登録できません。" & vbCr & vbLf & _
                                                        "この画面を一旦終了し、[メニュー]→[得意先登録]で与信限度額を増額して下さい。"
                                            Return ret
                                        End If
                                    End If
                                End If
                            ' Any other status from GetSaikenInfo ends the check with no control
                            ' or cell set.
                            Case Else
                                Return ret
                        End Select
                    End If
                End If
            End If
            ' On success PO_ErrRow and PO_ErrCol are back to -1 and PO_FocusCtl is Nothing,
            ' because every accepted warning resets the cell and every blocking error returns
            ' before this point.
            ret = FK02.C_OK
        Catch ex As Exception
            ' Any exception, such as reading the length of a missing upload file, becomes the
            ' message, followed by the type and name of the method in the first frame of a new
            ' stack trace. ret stays -255.
            PO_ErrMsg = ex.Message & vbCr & vbLf & vbCr & vbLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCr & vbLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try

        Return ret
    End Function

#End Region 'チェック処理

End Class
