' Validates the purchase-slip entry form when registration is requested and reports the first
' problem through its ByRef outputs. The header is checked first: supplier name, a manually
' numbered slip number on new slips, the posting flag, purchase date range, closing date and
' person in charge. Each detail line in m_SirNew.Bd is then checked for its slip category,
' product, warehouse, lot, tax category, stock and expected signs, with grid positions worked out
' from m_SpdInfo. Some findings only ask the user whether to go on. A Yes lets the check continue,
' and any other answer stops it. The method returns 0 only when every check passes, and -255
' otherwise.
Imports MiteRio.LornefenFkUserLib
Imports MiteRio.FK82
Imports MiteRio.GenDB
Imports MiteRio.ConstData
Imports MiteRio.FKDef
Imports MiteRio.My.Resources
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports System.Math
Imports System.Data.SqlClient
Imports Microsoft.WindowsAzure.Storage.Blob

Partial Public Class FRM_D31_001
    Inherits MiteRio.FRM_COM01_001

#Region "エラーチェック"

    ''' <summary>
    ''' エラーチェック（ユーザー定義）　※登録ボタン押下時に実行されます。
    ''' </summary>
    ''' <param name="PO_FocusCtl">I-  対象のフォーカスコントロール</param>
    ''' <param name="PO_ErrRow">I-  エラー行数（明細エラーの場合）</param>
    ''' <param name="PO_ErrCol">I-  エラー列数（明細エラーの場合）</param>
    ''' <param name="PO_ErrMsg">I-  エラーメッセージ</param>
    ''' <returns>0=OK｛-255未満}　{-255以下=NG}</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_2(ByRef PO_FocusCtl As Control, ByRef PO_ErrRow As Integer, ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Set to failure up front, so every Exit Try below returns -255 and only the assignment at
        ' the end of the Try block can report success.
        ErrCheck_2 = -255

        Try
            Dim wRet As Integer
            Dim wDCTerm As New List(Of CLS_D31_Sir.gtypSirHd)
            Dim wHid As Integer
            Dim wDan As Integer

            ' Clears the outputs so nothing from an earlier call survives; -1 for row and column
            ' means no grid cell is being pointed at, and focusing a header control uses
            ' PO_FocusCtl instead.
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            ' Both arrays are cut back to a single element before the per-detail stock checks
            ' later in this method run.
            ReDim m_ZaikoChecked(0)
            ReDim m_ZaikoChecked_Lot(0)

            '-----------------------------------------
            '編集チェック
            '-----------------------------------------
            '仕入れ先の考慮（取引先名や仕入先名など）
            If Trim(txtSirskNm1.Text) = "" Then
                PO_FocusCtl = txtSirskNm1
                PO_ErrMsg = "仕入先名を入力して下さい。"
                Exit Try
            End If

            ' The slip number is only checked on a new slip whose numbering method is manual
            ' entry; in other modes the number is not read at all.
            If m_Mode = MyMode.Add_2 AndAlso m_Saiban.SAIBANHOU = genmSaibanHou.Nyuryoku Then
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    Exit Try
                End If

                ' CInt throws on non-numeric text, and that exception is reported through the
                ' Catch block with the method's name appended.
                If CInt(txtDenNo.Text) = 999999999 Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "入力された伝票Noは、消費税伝票の伝票Noとしてシステムで使用されています。" & vbCrLf &
                                "他の番号を入力して下さい。"
                    Exit Try
                End If

                '伝票番号が重複していないかチェック
                With m_clsSir.m_Joken
                    ' Searching with the same number as both the lower and upper bound looks up
                    ' exactly that one slip number.
                    .Initialize()
                    .DenNo_Fr = txtDenNo.Text
                    .DenNo_To = txtDenNo.Text
                End With
                ' RTN_OK means a slip with this number was found, so the user must confirm reuse,
                ' with No as the default button; a return of 15 lets the check carry on, and any
                ' other return stops with the message filled in by the call.
                wRet = m_clsSir.GetDenpyoLst(wDCTerm, PO_ErrMsg, True)
                If wRet = RTN_OK Then
                    If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf &
                                       "この伝票Noで新規伝票の登録を続行しますか？" _
                                       , C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                        ' No message is set here, so the caller gets only the focus target after
                        ' the user declines.
                        PO_FocusCtl = txtDenNo
                        Exit Try
                    End If
                ElseIf wRet <> 15 Then
                    Exit Try
                End If
            End If

            ' 計上チェックOFFの場合、登録可否を確認
            If chkKeijoFl.Checked = False Then
                ' Unchecking the posting flag is allowed but needs an explicit Yes; No, the
                ' default, sends focus back to the checkbox.
                If MessageBox.Show("計上チェックOFFです。そのまま登録しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    PO_FocusCtl = chkKeijoFl
                    Exit Try
                End If
            End If

            If txtDenYmd.Value Is Nothing Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "仕入日を入力して下さい。"
                Exit Try
            End If
            '入力可能年月日自以降かチェック
            If Trim(gunyINP_MIN_YMD) <> "" Then
                ' Dates are compared as strings, so the ordering holds only while both sides use
                ' the same fixed-width year-month-day digits, e.g. "20240131" < "20240201"; an
                ' empty limit skips its check.
                If gunyINP_MIN_YMD > txtDenYmd.Text Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "仕入日には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If
            '入力可能年月日至以下かチェック
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If txtDenYmd.Text > gunyINP_MAX_YMD Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "仕入日には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            If txtSimeYmd.Value Is Nothing Then
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "支払締日を入力して下さい。"
                Exit Try
            End If
            '支払締日と仕入日の大小をチェック
            '    仕入日が締日でもよいことになったので、支払締日<仕入日の時エラーにする 2015/2/18
            If txtSimeYmd.Text < txtDenYmd.Text Then
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "支払締日には仕入日以降の日付を入力して下さい。"
                Exit Try
            End If
            '入力した締め日が有効な値かチェック
            wRet = FK01_CheckSimeYmd(txtSimeYmd.Text, m_SimeYmdChkArgs, m_sKaisyuCd, "", PO_ErrMsg)
            If wRet <> RTN_OK Then
                PO_FocusCtl = txtSimeYmd
                Exit Try
            End If

            '担当者コード未入力チェック
            If Trim(txtTanCd.Text) = "" Then
                PO_FocusCtl = txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                Exit Try
            End If

            ' The size limit is only enforced when the web report option is on, the upload box is
            ' ticked and a file path has been chosen.
            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari AndAlso chkDenchoUpload.Checked AndAlso lblFilePath.Text <> "" Then
                Dim cFileInfo As New IO.FileInfo(lblFilePath.Text)
                ' Bytes are divided down to megabytes, so 25,000,000 bytes gives about 23.8 and
                ' fails, while exactly 20,971,520 bytes gives 20 and passes because the test is
                ' strictly greater.
                If CDec(cFileInfo.Length / 1024 / 1024) > 20 Then
                    PO_ErrMsg = "アップロードできるファイルサイズは２０ＭＢまでです。処理を終了します"
                    Exit Try
                End If
            End If

            '更新項目のチェック
            '　仕入の更新項目チェックもここに入れること！仕入方式との絡みもみること
            'NOTE 更新項目チェックは、仕様から書き出し別紙で印刷し参照して実装していくこと
            For wHid = 0 To m_SirNew.Bd.Count - 1
                ' Each detail takes DanSuu grid rows, so its first row is the index times DanSuu;
                ' with DanSuu 2, detail 3 starts on row 6, and a field whose Dan is 1 is reported
                ' at row 7.
                wDan = wHid * m_SpdInfo.DanSuu

                With m_SirNew.Bd(wHid)
                    'DEL CHKは対象外
                    If .DelChk Then Continue For

                    ' A category code not found in m_DenkuSir gives a negative index, and the
                    ' checks guarded on a non-negative index are then skipped for that line.
                    Dim wDenkunIdx As Integer = FK07.FK07_GetDenkuIdx(m_DenkuSir, .DENKU_CD)

                    '更新項目チェック
                    Dim wEnableJur    As Boolean = GetCellState_Editable(spd1_Main, wDan + m_SpdInfo.Fld(fldId.JUR).Dan,    m_SpdInfo.Fld(fldId.JUR).Retu)
                    Dim wEnableSur    As Boolean = GetCellState_Editable(spd1_Main, wDan + m_SpdInfo.Fld(fldId.SUR).Dan,    m_SpdInfo.Fld(fldId.SUR).Retu)
                    Dim wEnableTanka  As Boolean = GetCellState_Editable(spd1_Main, wDan + m_SpdInfo.Fld(fldId.TANKA).Dan,  m_SpdInfo.Fld(fldId.TANKA).Retu)
                    Dim wEnableKin    As Boolean = GetCellState_Editable(spd1_Main, wDan + m_SpdInfo.Fld(fldId.KIN).Dan,    m_SpdInfo.Fld(fldId.KIN).Retu)

                    '現場掛け区分チェック
                    If wDenkunIdx >= 0 AndAlso m_DenkuSir(wDenkunIdx).GENKAKE_FL <> genmGenKakeFl.None AndAlso _
                        m_DenkuSir(wDenkunIdx).GENKAKE_FL <> m_Target.GENKAKE_FL Then
                        ' A DENKU_CD whose GENKAKE_FL is not None must match the slip's
                        ' GENKAKE_FL.
                        PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.DENKU_RM).Dan
                        PO_ErrCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu
                        PO_ErrMsg = "この伝票の現掛区分では、伝区に「" & m_DenkuSir(wDenkunIdx).DENKU_RM & "」を指定することはできません。"
                        Exit Try
                    End If

                    '商品未入力時は以降チェックしない
                    Select Case Trim(.DENKU_CD)
                        ' Only these category codes require a product code; for other codes an
                        ' empty product simply skips the product-dependent checks that follow.
                        Case "110", "120", "130", "111", "121", "131", "112", "122", "132", "113", "123", "133", "114"
                            If Trim(.HIN_CD) = "" Then
                                PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                PO_ErrMsg = "商品コードを入力して下さい。"
                                Exit Try
                            End If
                    End Select

                    ' Category 114 is the miscellaneous-expense category, and products are matched
                    ' both ways: that category accepts only expense products, and every other
                    ' category rejects them.
                    If m_SirNew.Bd(wHid).HIN_CD.Trim <> "" Then
                        If m_SirNew.Bd(wHid).DENKU_CD.Trim = "114" Then
                            '伝区が諸経費の場合、仕入経費用商品のみ入力可
                            If .Hin_SYOKEIHI_FL <> 1 Then
                                PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                PO_ErrMsg = "諸経費伝区の場合、商品コードには仕入経費用商品を入力して下さい。"
                                Exit Try
                            End If
                        Else
                            '伝票区分が諸経費以外の場合、仕入経費用商品は入力不可
                            If .Hin_SYOKEIHI_FL = 1 Then
                                PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                PO_ErrMsg = "この商品コードは仕入経費用商品のため、諸経費伝区以外では入力できません。"
                                Exit Try
                            End If
                        End If
                    End If

                    ' A warehouse is required only when warehouses are in use, the product needs
                    ' stock management and the category is one of the nine listed; codes 113, 123,
                    ' 133 and 114 are never asked for one.
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        If .Hin_ZAIKO_YOUHI = genmZaikoYouhi.Need AndAlso
                            .SOUKO_CD.Trim() = "" Then
                            Select Case Trim(.DENKU_CD)
                                Case "110", "120", "130", "111", "121", "131", "112", "122", "132"
                                    '在庫管理要で倉庫が未入力の場合はエラー　Ver1.25.1
                                    PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.SOUKO_CD).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(fldId.SOUKO_CD).Retu
                                    PO_ErrMsg = "この明細の商品は在庫管理要否＝要のため、倉庫を入力して下さい。"
                                    Exit Try
                            End Select
                        End If
                    End If

                    Select Case Trim(.DENKU_CD)
                        Case "110", "120", "130", "111", "121", "131"
                            ' Lot-managed products need a lot number on these six categories, and
                            ' for 111, 121 and 131 the lot's receipt date is also compared with
                            ' the slip date.
                            If .Hin_LOT_FL = genmLotFl.Lot Then
                                If .LOT_NO.Trim = "" Then
                                    PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.LOT_NO).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(fldId.LOT_NO).Retu
                                    PO_ErrMsg = "LOTNoを入力して下さい。"
                                    Exit Try
                                Else
                                    '既存のLOT（明細番号以外同じ）の場合、入庫日が小さくないかチェック ver1.0.7.0 2021/07/27
                                    If .DENKU_CD = "111" OrElse
                                        .DENKU_CD = "121" OrElse
                                        .DENKU_CD = "131" Then
                                        If txtDenYmd.Text < m_SirNew.Bd(wHid).LOT_IN_YMD Then
                                            PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.LOT_NO).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(fldId.LOT_NO).Retu
                                            ' The form is enabled and the editor is moved to the
                                            ' offending cell before asking, so the user can see
                                            ' which line the question refers to; afterwards the
                                            ' form is disabled again.
                                            Me.Enabled = True
                                            HideEditor(False)
                                            spd1.Focus()
                                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                            wRet = MessageBox.Show("指定されているロットの入庫日が伝票日付より後の日付になっています。" & vbCrLf & vbCrLf &
                                                                   "このまま続行してもよろしいですか？",
                                                                   C_GAMEN_NAME, MessageBoxButtons.YesNo,
                                                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                            Me.Enabled = False
                                            ' The message is cleared either way, so a No returns
                                            ' failure with only the cell position, and a Yes
                                            ' resets the position to -1 and lets the loop continue
                                            ' with the next check.
                                            PO_ErrMsg = ""
                                            If wRet = DialogResult.Yes Then
                                                PO_ErrRow = -1
                                                PO_ErrCol = -1
                                            Else
                                                Exit Try
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                    End Select

                    'Warningは対象外
                    If .KAZEI_CD <> "" Then
                        '存在チェック
                        Dim bExist As Boolean = False
                        Dim wSebSekou As String = ""
                        ' The tax table is searched in order and stops at the first match; a code
                        ' that is missing and a code marked as not in use both leave bExist False
                        ' and raise the same prompt.
                        For wKz As Integer = 0 To m_KazeiSir.Length - 1
                            If .KAZEI_CD = m_KazeiSir(wKz).KAZEI Then
                                wSebSekou = m_KazeiSir(wKz).MinSEKOU '施工日を取得
                                '使用しないマスタのチェックはWarning、存在しないマスタのチェックはError
                                If m_KazeiSir(wKz).SIYO_KBN = genmSiyoKbn.SiyoOn Then
                                    bExist = True
                                End If
                                Exit For
                            End If
                        Next
                        ' When no match was found, wSebSekou stays empty, and the start-date test
                        ' below can then never fail, because no string compares less than an empty
                        ' one.
                        If bExist = False Then
                            PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                            PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                            Me.Enabled = True
                            HideEditor(False)
                            spd1.Focus()
                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                            wRet = MessageBox.Show("指定されている税区分が「使用しない」に設定されています。" & vbCrLf & vbCrLf &
                                                   "このまま続行してもよろしいですか？",
                                                   C_GAMEN_NAME, MessageBoxButtons.YesNo,
                                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            PO_ErrMsg = ""
                            If wRet = DialogResult.Yes Then
                                PO_ErrRow = -1
                                PO_ErrCol = -1
                            Else
                                Exit Try
                            End If
                        End If

                        '施工日より前の仕入あり日の場合はエラー
                        If txtDenYmd.Text < wSebSekou Then
                            PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan
                            PO_ErrCol = m_SpdInfo.Fld(fldId.KAZEI_RM).Retu
                            PO_ErrMsg = "指定した税区分の施工日(" & Com06_DayFmt(wSebSekou) & ")より仕入日が古い日付になっているため、登録できません。"
                            Exit Try
                        End If

                        '課税の場合、税計算なしかのチェックを行う
                        If m_Target.TAX_PROC_FL = genmTaxProcFl.Nasi AndAlso _
                           m_SirNew.Bd(wHid).ZEIRIT <> 0 Then
                            PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan
                            PO_ErrCol = m_SpdInfo.Fld(fldId.KAZEI_RM).Retu
                            PO_ErrMsg = "税処理区分が「税計算なし」の場合は課税対象の税区分を登録できません。"
                            Exit Try
                        End If
                    End If

                    '在庫チェックを行う
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari AndAlso
                        Trim(.SOUKO_CD) <> "" Then
                        ' Stock is checked only when warehouses are in use, the line has a
                        ' warehouse and the stock-check setting is not off; the setting then
                        ' decides between warning and error.
                        If gunyCHECK_ZAIKO <> genmCheck3Type.Nasi Then
                            '一般 または ロットで入出庫した数量がマイナス
                            Select Case Trim(.DENKU_CD)
                                Case "110", "120", "130", "111", "121", "131"
                                    ' Lot-level checking applies only to lot-managed products with
                                    ' a negative quantity; all other lines use the plain
                                    ' product-level check.
                                    If .Hin_LOT_FL = genmLotFl.Lot AndAlso
                                        .SUR < 0 Then
                                        'ロットチェックを行う
                                        wRet = ZaikoCheckLot(.SOUKO_CD, .SOUKO_RM, .HIN_CD, .LOT_RENBAN, PO_ErrMsg)
                                    Else
                                        wRet = ZaikoCheck(.SOUKO_CD, .SOUKO_RM, .HIN_CD, PO_ErrMsg)
                                    End If
                                    ' RTN_OK leaves the Select and moves to the next check; 100
                                    ' and 200 fall through to the warning or error handling below;
                                    ' any other return is an immediate error using the message
                                    ' from the check.
                                    If wRet = RTN_OK Then
                                        Exit Select
                                    ElseIf wRet = 100 OrElse wRet = 200 Then
                                    Else
                                        PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                        Exit Try
                                    End If

                                    ' In warning mode the user may accept the finding and
                                    ' continue; in any other mode the message from the stock check
                                    ' is returned as an error on the product cell.
                                    If gunyCHECK_ZAIKO = genmCheck3Type.Warning Then
                                        PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                        Me.Enabled = True
                                        HideEditor(False)
                                        spd1.Focus()
                                        ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                        wRet = MessageBox.Show(PO_ErrMsg & vbCrLf & vbCrLf & "このまま続行してもよろしいですか？",
                                                               C_GAMEN_NAME, MessageBoxButtons.YesNo,
                                                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                        Me.Enabled = False
                                        PO_ErrMsg = ""
                                        If wRet = DialogResult.Yes Then
                                            PO_ErrRow = -1
                                            PO_ErrCol = -1
                                        Else
                                            Exit Try
                                        End If
                                    Else
                                        PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                        Exit Try
                                    End If
                            End Select
                        End If
                    End If

                    '通常は重量・数量がプラスの時は単価も金額もプラス、重量・数量がマイナスの時は単価も金額もマイナスになります
                    '数量がマイナスになっている可能性がある明細のチェック
                    If wDenkunIdx >= 0 Then
                        Dim wChkFlg As Boolean = False
                        Dim sSur_Fugo As String
                        Select Case m_DenkuSir(wDenkunIdx).SUR_FUGO
                            ' For a category with sign -1, a positive weight or quantity is
                            ' flagged, while zero is accepted under both the -1 and +1 signs.
                            Case -1 '数量符号-1の伝区
                                sSur_Fugo = "-"
                                '重量か数量が入力されている
                                If wEnableJur AndAlso .JUR > 0 Then
                                    wChkFlg = True
                                End If
                                If wEnableSur AndAlso .SUR > 0 Then
                                    wChkFlg = True
                                End If
                            Case 1 '数量符号1の伝区
                                sSur_Fugo = "+"
                                '重量か数量が入力されている
                                If wEnableJur AndAlso .JUR < 0 Then
                                    wChkFlg = True
                                End If
                                If wEnableSur AndAlso .SUR < 0 Then
                                    wChkFlg = True
                                End If
                            ' Any sign value other than -1 or 1 is treated as zero, so any
                            ' non-zero editable value is flagged.
                            Case Else '数量符号0の伝区
                                sSur_Fugo = "0"
                                '重量か数量が入力されている
                                If wEnableJur AndAlso .JUR <> 0 Then
                                    wChkFlg = True
                                End If
                                If wEnableSur AndAlso .SUR <> 0 Then
                                    wChkFlg = True
                                End If
                        End Select

                        Dim sTanka_Fugo As String
                        Select Case m_DenkuSir(wDenkunIdx).TANKA_FUGO
                            Case -1 '単価符号-1の伝区
                                sTanka_Fugo = "-"
                                '単価が入力されている
                                If wEnableTanka AndAlso .TANKA > 0 Then
                                    wChkFlg = True
                                End If
                            Case 1 '単価符号1の伝区
                                sTanka_Fugo = "+"
                                '単価が入力されている
                                If wEnableTanka AndAlso .TANKA < 0 Then
                                    wChkFlg = True
                                End If
                            Case Else '単価符号0の伝区
                                sTanka_Fugo = "0"
                                '単価が入力されている
                                If wEnableTanka AndAlso .TANKA <> 0 Then
                                    wChkFlg = True
                                End If
                        End Select

                        Dim sKin_Fugo As String
                        '数量か単価が０という特殊な伝区
                        If m_DenkuSir(wDenkunIdx).SUR_FUGO = 0 OrElse
                           m_DenkuSir(wDenkunIdx).TANKA_FUGO = 0 Then
                            Select Case m_DenkuSir(wDenkunIdx).KNG_FUGO
                                Case -1 '金額符号-1の伝区
                                    sKin_Fugo = "-"
                                    '金額が入力されている
                                    If wEnableKin AndAlso .KIN > 0 Then
                                        wChkFlg = True
                                    End If
                                Case 1 '金額符号1の伝区
                                    sKin_Fugo = "+"
                                    '金額が入力されている
                                    If wEnableKin AndAlso .KIN < 0 Then
                                        wChkFlg = True
                                    End If
                                Case Else '金額符号0の伝区
                                    sKin_Fugo = "0"
                                    '金額が入力されている
                                    If wEnableKin AndAlso .KIN <> 0 Then
                                        wChkFlg = True
                                    End If
                            End Select
                        Else
                            '数量と単価の符号から金額の符号を判定
                            '金額符号
                            Select Case m_DenkuSir(wDenkunIdx).KNG_FUGO
                                Case -1, 1
                                    ' Otherwise the amount's sign is the product of the quantity
                                    ' and price signs: -1 times -1 gives 1, so "+" is expected,
                                    ' and -1 times 1 gives -1, so "-" is expected; KNG_FUGO only
                                    ' decides whether the amount may be non-zero at all.
                                    If m_DenkuSir(wDenkunIdx).SUR_FUGO * m_DenkuSir(wDenkunIdx).TANKA_FUGO = 1 Then
                                        sKin_Fugo = "+"
                                        '金額が入力されている
                                        If wEnableKin AndAlso .KIN < 0 Then
                                            wChkFlg = True
                                        End If
                                    Else
                                        sKin_Fugo = "-"
                                        '金額が入力されている
                                        If wEnableKin AndAlso .KIN > 0 Then
                                            wChkFlg = True
                                        End If
                                    End If
                                Case Else
                                    sKin_Fugo = "0"
                                    '金額が入力されている
                                    If wEnableKin AndAlso .KIN <> 0 Then
                                        wChkFlg = True
                                    End If
                            End Select
                        End If
                        ' The prompt shows the expected signs built above and the line's LINE_NO,
                        ' and places the editor on the category cell; Yes clears the error
                        ' position and continues, while No stops with an empty message.
                        If wChkFlg Then
                            PO_ErrRow = wDan + m_SpdInfo.Fld(fldId.DENKU_RM).Dan
                            PO_ErrCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu
                            Me.Enabled = True
                            HideEditor(False)
                            spd1.Focus()
                            ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                            wRet = MessageBox.Show("伝区が " & m_DenkuSir(wDenkunIdx).DENKU_RM & " の場合、通常は" & vbCrLf & vbCrLf &
                                                   "   重量・数量＝ " & sSur_Fugo & " 、単価＝ " & sTanka_Fugo & " 、金額＝ " & sKin_Fugo & vbCrLf & vbCrLf &
                                                   "で入力しておく必要があります。（行No＝" & m_SirNew.Bd(wHid).LINE_NO & "）" & vbCrLf &
                                                   "このまま続行してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo,
                                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            If wRet = DialogResult.Yes Then
                                PO_ErrRow = -1
                                PO_ErrCol = -1
                                PO_ErrMsg = ""
                            Else
                                PO_ErrMsg = ""
                                Exit Try
                            End If
                        End If
                    End If

                End With
            Next

            'ヘッドでの変更に合わせ、合計行数が最大行数を超えたらエラーとする
            If m_BdTotal.LineCnt = 0 Then
                PO_ErrRow = 0 + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                PO_ErrMsg = "明細を1行以上入力して下さい。"
                Exit Try
            ElseIf m_BdTotal.LineCnt > 200 Then
                ' The row is the last detail's first row plus the category field's offset, e.g.
                ' 201 details with DanSuu 2 and a Dan of 0 gives row 400.
                PO_ErrRow = (m_SirNew.Bd.Count - 1) * m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.DENKU_RM).Dan
                PO_ErrCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu
                PO_ErrMsg = "明細が" & 200 & "行を超えています。"
                Exit Try
            End If

            ' Reached only after every header and detail check has passed or been confirmed by the
            ' user.
            ErrCheck_2 = 0
        Catch ex As Exception
            ' Frame 0 is this method, so its declaring type and name are appended to the exception
            ' text, and the return value stays at -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function

#End Region

End Class
