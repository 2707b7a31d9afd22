' Validates the production slip screen before it is registered. It checks the header first: the
' slip number in new mode, the stored dates in edit or delete mode, then the required fields and
' the allowed date window, the warehouse and the finished product's lot. It then checks each
' detail record that is not marked deleted, and finally the number of detail lines. The first hard
' failure fills either a focus control or a spread row and column, plus a message, and returns
' RTN_NG. Some checks only warn: they show a Yes/No dialog and carry on when the user answers Yes.
' The checks read the screen data in m_PrdNew, the stored data in m_PrdOld and the slip-category
' table in m_Denku, and use the layout in m_SpdInfo to turn a record index into spread cells.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports FKDef_input
Imports SpdComm
Imports SpdComm2

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

#Region "定数／変数／構造体定義"

    ' No cell for the error focus (m_BgKousin.FocusRow/FocusCol take -1 as none)
    Private Const C_ERR_ROW_NOTHING As Integer = -1
    Private Const C_ERR_COL_NOTHING As Integer = -1
    ' 伝区: 材料
    Private Const gc_strDK_ZAI As String = "A11"
    '画面状態制御用
    '生産データクラス
    '== 修正 ST 2018.04.27
    '== 修正 ED 2018.04.27
    '採番クラス
    '伝区マスタ格納用
    'ヘッダA部・B部の合計値用構造体

    '完成品マスタレコードバッファ

    '== 修正 ST 2018.04.27 Breakした後にLOTNo入力を行ったLineのインデックス格納
    '== 修正 ED 2018.04.27

#End Region

    '===================================================================================
    '機能      :入力チェック（登録時のみ）
    '
    '引数      :PO_FocusCtl (O)エラーがある場合フォーカスを置くコントロール
    '          :PO_ErrRow   (O)エラーがある場合の行番号
    '          :PO_ErrCol   (O)エラーがある場合の列番号
    '          :PO_ErrMsg   (O)エラーがある場合のエラーメッセージ
    '
    '返り値    :0=Normal End, -255：エラー発生
    '===================================================================================
    Private Function ValidateEntry(ByRef PO_FocusCtl As Control, _
                                ByRef PO_ErrRow As Integer, _
                                ByRef PO_ErrCol As Integer, _
                                ByRef PO_ErrMsg As String) As Integer
        ' The result stays RTN_NG unless the last step of the Try is reached, so every Exit Try
        ' and every caught exception returns the error value with whatever outputs were set by
        ' then.
        Dim w_Ret As Integer = RTN_NG
        Dim w_Result As Integer

        Dim w_PrdList As New List(Of ProductionSlipStore.ProductionHeader)

        Try
            Dim w_Lngi_i As Integer        '汎用カウンタ
            Dim w_Sr As Integer
            Dim w_Spd_FWK_Color_Set As Boolean
            Dim w_Val As String
            Dim w_Val2 As String
            Dim w_Val3 As String

            ' The outputs are reset first so the caller can tell the two kinds of error apart:
            ' PO_FocusCtl is set for header errors, and PO_ErrRow/PO_ErrCol for detail errors.
            ' Whichever kind a check does not set keeps Nothing or -1.
            PO_FocusCtl = Nothing
            PO_ErrRow = C_ERR_ROW_NOTHING
            PO_ErrCol = C_ERR_COL_NOTHING
            PO_ErrMsg = ""


            ' Its return value is ignored, so validation goes on whatever this call reports.
            Call FK01_GetUnyoInfoComm(PO_ErrMsg)

            'チェック用初期化
            ReDim m_ZaikoChecked(0)
            ' Both arrays are cut back to a single element at the start of every pass, so nothing
            ' from an earlier validation run is left in them when the stock checks run.
            ReDim m_ZaikoChecked_Lot(0)

            ' The slip number is only checked when a new slip is added and numbering is set to
            ' manual entry; in every other mode this block is skipped.
            If m_Mode = MyMode.AddDetailInput AndAlso _
               m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then  '採番方法＝入力の場合
                '新規モードで採番方法が入力(画面入力)の時のみ
                '伝票Noは必須入力
                If txtDenNo.Text = "" Then
                    '伝票Noが入力されていない場合
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    Exit Try
                End If

                '伝票Noに既に存在する伝票Noを入れていないかチェック
                With _productionRecord.m_Joken
                    ' Initialize clears the old search conditions, and the from and to numbers are
                    ' both set to the typed value, so the lookup matches only that exact slip
                    ' number.
                    .Initialize()
                    .DenNo_Fr = txtDenNo.Text
                    .DenNo_To = txtDenNo.Text
                End With
                ' 15 means no slip with this number exists, and RTN_OK means one does. Any other
                ' result ends validation with the message from the lookup.
                w_Result = _productionRecord.GetDenpyoLst(w_PrdList, PO_ErrMsg, True)
                Select Case w_Result
                    Case 15
                        '0件の場合は特に返る必要なし
                    Case RTN_OK
                        ' Button2 (No) is the default, so pressing Enter refuses to reuse a slip
                        ' number that already exists.
                        If MessageBox.Show("入力された伝票Noは既に存在していますが、" & C_CRLF & _
                                           "この伝票Noで新規伝票の登録を続行しますか？", C_GAMEN_NAME, _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            '通常通り進める場合は通過させる
                        Else
                            ' When the user answers No, focus goes back to the slip number field
                            ' and validation ends with RTN_NG.
                            PO_FocusCtl = txtDenNo
                            Exit Try
                        End If
                    Case Else
                        Exit Try
                End Select
            End If


            ' For edits and deletes, the dates stored before the edit (m_PrdOld) must also lie
            ' within the allowed input window; otherwise the slip cannot be changed at all. A
            ' blank setting skips that bound.
            If m_Mode = MyMode.EditDetailInput OrElse _
               m_Mode = MyMode.DeleteDetailInput Then
                If Trim(gunyINP_MIN_YMD) <> "" Then
                    '2016.12.05
                    If gunyINP_MIN_YMD > m_PrdOld.START_YMD Then
                        ' The message shows the bound through ToYMDFormat with slashes, which
                        ' implies the raw setting holds the date without separators.
                        PO_FocusCtl = txtStartYmd
                        PO_ErrMsg = "変更前データの出庫日が入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、変更・削除できません"
                        Exit Try
                    End If
                End If
                If Trim(gunyINP_MAX_YMD) <> "" Then
                    '2016.12.05
                    If m_PrdOld.START_YMD > gunyINP_MAX_YMD Then
                        PO_FocusCtl = txtStartYmd
                        PO_ErrMsg = "変更前データの出庫日が入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、変更・削除できません"
                        Exit Try
                    End If
                End If

                If Trim(gunyINP_MIN_YMD) <> "" Then
                    '2016.12.05
                    If gunyINP_MIN_YMD > m_PrdOld.END_YMD Then
                        PO_FocusCtl = txtEndYmd
                        PO_ErrMsg = "変更前データの入庫日が入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、変更・削除できません"
                        Exit Try
                    End If
                End If
                If Trim(gunyINP_MAX_YMD) <> "" Then
                    '2016.12.05
                    If m_PrdOld.END_YMD > gunyINP_MAX_YMD Then
                        PO_FocusCtl = txtEndYmd
                        PO_ErrMsg = "変更前データの入庫日が入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、変更・削除できません"
                        Exit Try
                    End If
                End If
            End If


            ' The required header fields are checked in a fixed order (slip date, person, output
            ' date, input date), so only the first missing one is reported.
            If txtDenYmd.Value.HasValue = False Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "伝票日付を入力して下さい。"
                Exit Try
            End If

            If Trim(txtTanCd.Text) = "" Then
                PO_FocusCtl = txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                Exit Try
            End If

            If txtStartYmd.Value.HasValue = False Then
                PO_FocusCtl = txtStartYmd
                PO_ErrMsg = "出庫日を入力して下さい。"
                Exit Try
            End If
            If txtEndYmd.Value.HasValue = False Then
                PO_FocusCtl = txtEndYmd
                PO_ErrMsg = "入庫日を入力して下さい。"
                Exit Try
            End If
            If txtStartYmd.Value.HasValue Then
                If txtEndYmd.Value.HasValue Then
                    ' The dates are compared as text, which matches calendar order only while both
                    ' controls format their dates the same fixed-width way. Example: "2020/01/05"
                    ' > "2020/01/04" is True, so that pair is rejected.
                    If txtStartYmd.Text > txtEndYmd.Text Then
                        PO_FocusCtl = txtStartYmd
                        PO_ErrMsg = "入庫日には出庫日以降の日付を入力して下さい。"
                        Exit Try
                    End If
                End If
            End If
            ' The screen's output and input dates are each checked against the lower and the upper
            ' bound of the input window; a blank bound is not checked.
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > txtStartYmd.Text Then
                    PO_FocusCtl = txtStartYmd
                    PO_ErrMsg = "出庫日には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If txtStartYmd.Text > gunyINP_MAX_YMD Then
                    PO_FocusCtl = txtStartYmd
                    PO_ErrMsg = "出庫日には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > txtEndYmd.Text Then
                    PO_FocusCtl = txtEndYmd
                    PO_ErrMsg = "入庫日には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If txtEndYmd.Text > gunyINP_MAX_YMD Then
                    PO_FocusCtl = txtEndYmd
                    PO_ErrMsg = "入庫日には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            ' The warehouse is required only when warehouse management is on and the finished
            ' product is stock-managed (ZAIKO_YOUHI = 1). The code is read from the Tag of
            ' txtSoukoRm, not from its Text.
            If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then '倉庫管理使用
                '完成品の在庫管理要否が、要の場合に倉庫の入力は必須
                If m_Kanseihin.ZAIKO_YOUHI = 1 Then
                    If CType(txtSoukoRm.Tag, String).Trim = "" Then
                        PO_FocusCtl = txtSoukoRm
                        PO_ErrMsg = "この完成品は在庫管理要否＝要のため、倉庫を入力して下さい。"
                        Exit Try
                    End If
                End If
            End If

            'ロットマスタ使用
            If m_Kanseihin.LOT_FL = FKDef.genmLotFl.Lot Then
                ' This is only required when the finished product uses the lot master.
                If txtLotNo.Text.Trim = "" Then
                    PO_FocusCtl = txtLotNo
                    PO_ErrMsg = "この完成品のLOTNoを入力して下さい。"
                    Exit Try
                End If
            End If


            ' All detail checks work on m_PrdNew.Bd, the record list behind the spread; errors are
            ' turned back into spread cells through m_SpdInfo.
            With m_PrdNew
                '各行のチェック
                For w_Lngi_i = 0 To .Bd.Count - 1
                    '画面位置逆変換
                    w_Sr = w_Lngi_i * m_SpdInfo.DanSuu

                    ' Deleted records are skipped entirely. Each record takes m_SpdInfo.DanSuu
                    ' spread rows starting at w_Sr, and a field's cell is w_Sr + Fld.Dan in column
                    ' Fld.Retu. Example: with DanSuu = 2, record 3 starts at row 6, and a field
                    ' with Dan = 1 sits on row 7.
                    If .Bd(w_Lngi_i).DelChk = False Then
                        '伝区マスタ配列添字の取得
                        Dim w_DenkuIdx As Integer = FK07.FK07_GetDenkuIdx(m_Denku, .Bd(w_Lngi_i).DENKU_CD)

                        ' These flags record whether each quantity, price and amount cell is
                        ' editable. The sign checks further down use them, so values in locked
                        ' cells are never flagged.
                        Dim w_SurIsEdittable As Boolean = GetCellState_Editable(spd1_Main, w_Sr + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)
                        Dim w_JurIsEdittable As Boolean = GetCellState_Editable(spd1_Main, w_Sr + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu)
                        Dim w_TankaIsEdittable As Boolean = GetCellState_Editable(spd1_Main, w_Sr + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu)
                        Dim w_KinIsEdittable As Boolean = GetCellState_Editable(spd1_Main, w_Sr + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu)

                        ' The product code is required only on material rows ("A11"); other slip
                        ' categories may leave it blank.
                        Select Case Trim(.Bd(w_Lngi_i).DENKU_CD)
                            Case gc_strDK_ZAI '    As String = "A11"   '材料
                                If Trim(.Bd(w_Lngi_i).HIN_CD) = "" Then
                                    PO_ErrRow = w_Sr + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                    PO_ErrMsg = "商品コードを入力して下さい。"
                                    Exit Try
                                End If
                            Case Else
                        End Select
                        If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then '倉庫管理使用
                            '明細の商品の在庫管理要否が、要の場合に倉庫の入力は必須
                            If .Bd(w_Lngi_i).Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                                ' A missing warehouse is reported only on material rows, even
                                ' though the stock-managed test applies to every row.
                                If .Bd(w_Lngi_i).SOUKO_CD.Trim = "" Then
                                    Select Case Trim(.Bd(w_Lngi_i).DENKU_CD)
                                        Case gc_strDK_ZAI '    As String = "A11"   '材料
                                            PO_ErrRow = w_Sr + m_SpdInfo.Fld(fldId.SOUKO_CD).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(fldId.SOUKO_CD).Retu
                                            PO_ErrMsg = "この明細の商品は在庫管理要否＝要のため、倉庫を入力して下さい。"
                                            Exit Try
                                        Case Else
                                    End Select
                                End If
                            End If
                        End If

                        'ロットマスタ使用
                        'UPD 2016.04.21
                        Select Case Trim(.Bd(w_Lngi_i).DENKU_CD)
                            Case gc_strDK_ZAI '    As String = "A11"   '材料 
                                ' Material rows whose product uses lots need a lot number.
                                If .Bd(w_Lngi_i).Hin_LOT_FL = FKDef.genmLotFl.Lot Then
                                    If .Bd(w_Lngi_i).LOT_NO.Trim = "" Then
                                        PO_ErrRow = w_Sr + m_SpdInfo.Fld(fldId.LOT_NO).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(fldId.LOT_NO).Retu
                                        PO_ErrMsg = "材料商品のLOTNoを入力して下さい。"

                                        Exit Try
                                    Else
                                        ' When the lot's receipt date is later than the output
                                        ' date, the user gets a warning rather than a hard error.
                                        If txtStartYmd.Text < .Bd(w_Lngi_i).LOT_IN_YMD Then
                                            PO_ErrRow = w_Sr + m_SpdInfo.Fld(fldId.LOT_NO).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(fldId.LOT_NO).Retu

                                            ' The form is enabled and the editor opened on the lot
                                            ' cell so that the dialog points at the offending
                                            ' cell; afterwards the form is disabled again.
                                            Me.Enabled = True
                                            Call HideEditor(False)
                                            Spread.Focus()
                                            Call ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                                            w_Result = MessageBox.Show("指定されているロットの入庫日が出庫日より後の日付になっています。" & C_CRLF & C_CRLF & _
                                                                    "このまま続行してもよろしいですか？", _
                                                                   C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                            Me.Enabled = False

                                            ' The message is cleared so the caller does not show a
                                            ' second message after this dialog. Yes also clears
                                            ' the cell position and moves on to the next check; No
                                            ' ends with the cell position only.
                                            PO_ErrMsg = ""


                                            If w_Result = DialogResult.Yes Then
                                                PO_ErrRow = C_ERR_ROW_NOTHING
                                                PO_ErrCol = C_ERR_COL_NOTHING
                                            Else
                                                Exit Try
                                            End If

                                        End If
                                    End If

                                End If

                            Case Else
                        End Select

                        ' The stock check runs only when warehouse management is on, the row has a
                        ' warehouse, the stock-check setting is non-zero, and the row is a
                        ' material row.
                        If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso _
                           Trim(.Bd(w_Lngi_i).SOUKO_CD) <> "" AndAlso _
                           gunyCHECK_ZAIKO <> 0 Then
                            '材料の場合のみチェック
                            Select Case Trim(.Bd(w_Lngi_i).DENKU_CD)
                                Case gc_strDK_ZAI '    As String = "A11"   '材料
                                    'ここで在庫指定チェックを行う
                                    If .Bd(w_Lngi_i).Hin_LOT_FL = FKDef.genmLotFl.Lot Then
                                        ' Products that use lots are checked per lot (LOT_RENBAN);
                                        ' other products are checked by warehouse and product.
                                        ' Either way, any message comes back in PO_ErrMsg.
                                        w_Result = ZaikoCheckLot(.Bd(w_Lngi_i).SOUKO_CD, .Bd(w_Lngi_i).SOUKO_RM, .Bd(w_Lngi_i).HIN_CD, .Bd(w_Lngi_i).LOT_RENBAN, PO_ErrMsg)
                                    Else
                                        w_Result = ZaikoCheck(.Bd(w_Lngi_i).SOUKO_CD, .Bd(w_Lngi_i).SOUKO_RM, .Bd(w_Lngi_i).HIN_CD, PO_ErrMsg)
                                    End If


                                    ' 0 passes without any prompt. 100 and 200 go on to the
                                    ' handling below. Any other result stops at once, with the
                                    ' product code cell and the message from the check.
                                    Select Case w_Result
                                        Case 0 '指定がない場合
                                        Case 100

                                        Case 200
                                        Case Else
                                            PO_ErrRow = w_Sr + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu

                                            Exit Try
                                    End Select

                                    ' For 100 or 200, the Warning setting asks the user whether to
                                    ' go on. Any other non-zero setting treats the result as a
                                    ' hard error on the product code cell and keeps the check's
                                    ' message.
                                    If w_Result <> 0 Then
                                        If gunyCHECK_ZAIKO = FKDef.genmCheck3Type.Warning Then
                                            PO_ErrRow = w_Sr + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu

                                            Me.Enabled = True
                                            Call HideEditor(False)
                                            Spread.Focus()
                                            Call ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                                            w_Result = MessageBox.Show(PO_ErrMsg & C_CRLF & C_CRLF & _
                                                                "このまま続行してもよろしいですか？", _
                                                                C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                            Me.Enabled = False

                                            ' The message is cleared after the dialog, so a No
                                            ' answer returns only the cell position and the caller
                                            ' shows nothing further.
                                            PO_ErrMsg = ""

                                            If w_Result = DialogResult.Yes Then
                                                PO_ErrRow = C_ERR_ROW_NOTHING
                                                PO_ErrCol = C_ERR_COL_NOTHING
                                            Else
                                                Exit Try
                                            End If
                                        Else
                                            PO_ErrRow = w_Sr + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                            PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu

                                            Exit Try
                                        End If

                                    End If

                                Case Else
                            End Select
                        End If


                        '2014.07.08 m_Denkuに無いファイル読込データが作成される問題の対処
                        If w_DenkuIdx >= 0 Then

                            ' The slip category's sign settings give the expected signs: -1 means
                            ' negative, 1 means positive and anything else means zero. A filled,
                            ' editable cell with the wrong sign raises the flag. Example: if
                            ' SUR_FUGO = -1 and the editable weight is 5, the flag is set. w_Val,
                            ' w_Val2 and w_Val3 are only used in the message text.
                            w_Spd_FWK_Color_Set = False
                            ' Quantity and weight share one expected sign; each is tested only if
                            ' its own cell is editable.
                            Select Case m_Denku(w_DenkuIdx).SUR_FUGO
                                Case -1
                                    w_Val = "-"
                                    If w_JurIsEdittable Then
                                        If .Bd(w_Lngi_i).JUR > 0 Then
                                            w_Spd_FWK_Color_Set = True
                                        End If
                                    End If

                                    If w_SurIsEdittable Then
                                        If .Bd(w_Lngi_i).SUR > 0 Then
                                            w_Spd_FWK_Color_Set = True
                                        End If
                                    End If

                                Case 1
                                    w_Val = "+"
                                    If w_JurIsEdittable Then
                                        If .Bd(w_Lngi_i).JUR < 0 Then
                                            w_Spd_FWK_Color_Set = True
                                        End If
                                    End If

                                    If w_SurIsEdittable Then
                                        If .Bd(w_Lngi_i).SUR < 0 Then
                                            w_Spd_FWK_Color_Set = True
                                        End If
                                    End If

                                Case Else
                                    w_Val = "0"
                                    If w_JurIsEdittable Then
                                        If .Bd(w_Lngi_i).JUR <> 0 Then
                                            w_Spd_FWK_Color_Set = True
                                        End If
                                    End If

                                    If w_SurIsEdittable Then
                                        If .Bd(w_Lngi_i).SUR <> 0 Then
                                            w_Spd_FWK_Color_Set = True
                                        End If
                                    End If

                            End Select
                            ' The unit price is checked against TANKA_FUGO the same way; a value
                            ' of 0 always passes this test.
                            Select Case m_Denku(w_DenkuIdx).TANKA_FUGO
                                Case -1
                                    w_Val2 = "-"
                                    If w_TankaIsEdittable Then
                                        If .Bd(w_Lngi_i).TANKA > 0 Then
                                            w_Spd_FWK_Color_Set = True
                                        End If
                                    End If
                                Case 1
                                    w_Val2 = "+"
                                    If w_TankaIsEdittable Then
                                        If .Bd(w_Lngi_i).TANKA < 0 Then
                                            w_Spd_FWK_Color_Set = True
                                        End If
                                    End If

                                Case Else
                                    w_Val2 = "0"
                                    If w_TankaIsEdittable Then
                                        If .Bd(w_Lngi_i).TANKA <> 0 Then
                                            w_Spd_FWK_Color_Set = True
                                        End If
                                    End If

                            End Select


                            '== 修正 ST 2018.03.19
                            If m_Denku(w_DenkuIdx).SUR_FUGO = 0 OrElse _
                               m_Denku(w_DenkuIdx).TANKA_FUGO = 0 Then
                                '== 修正 ED 2018.03.19

                                Select Case m_Denku(w_DenkuIdx).KNG_FUGO
                                    ' Either quantity or price has no fixed sign here, so the
                                    ' amount's expected sign is taken straight from KNG_FUGO.
                                    Case -1
                                        w_Val3 = "-"
                                        If w_KinIsEdittable Then
                                            If .Bd(w_Lngi_i).KIN > 0 Then
                                                w_Spd_FWK_Color_Set = True
                                            End If
                                        End If
                                    Case 1
                                        w_Val3 = "+"
                                        If w_KinIsEdittable Then
                                            If .Bd(w_Lngi_i).KIN < 0 Then
                                                w_Spd_FWK_Color_Set = True
                                            End If
                                        End If

                                    Case Else
                                        w_Val3 = "0"
                                        If w_KinIsEdittable Then
                                            If .Bd(w_Lngi_i).KIN <> 0 Then
                                                w_Spd_FWK_Color_Set = True
                                            End If
                                        End If

                                End Select
                                '== 修正 ST 2018.03.19
                            Else
                                ' Quantity and price both have a fixed sign, so when KNG_FUGO is
                                ' -1 or 1 the expected sign of the amount is their product, and
                                ' the sign stored in KNG_FUGO itself is not used. Example:
                                ' SUR_FUGO = -1 and TANKA_FUGO = -1 give 1, so "+" is expected and
                                ' a negative editable amount is flagged.
                                Select Case m_Denku(w_DenkuIdx).KNG_FUGO
                                    Case -1, 1
                                        If m_Denku(w_DenkuIdx).SUR_FUGO * m_Denku(w_DenkuIdx).TANKA_FUGO = 1 Then
                                            w_Val3 = "+"
                                            If w_KinIsEdittable Then
                                                If .Bd(w_Lngi_i).KIN < 0 Then
                                                    w_Spd_FWK_Color_Set = True
                                                End If
                                            End If
                                        Else
                                            w_Val3 = "-"
                                            If w_KinIsEdittable Then
                                                If .Bd(w_Lngi_i).KIN > 0 Then
                                                    w_Spd_FWK_Color_Set = True
                                                End If
                                            End If
                                        End If

                                    Case Else
                                        w_Val3 = "0"
                                        If w_KinIsEdittable Then
                                            If .Bd(w_Lngi_i).KIN <> 0 Then
                                                w_Spd_FWK_Color_Set = True
                                            End If
                                        End If

                                End Select
                            End If
                            '== 修正 ED 2018.03.19

                            If w_Spd_FWK_Color_Set Then

                                ' A single confirmation covers every sign mismatch in the row,
                                ' pointing at the row's slip-category cell and listing the
                                ' expected signs together with the line number.
                                PO_ErrRow = w_Sr + m_SpdInfo.Fld(fldId.DENKU_RM).Dan
                                PO_ErrCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu

                                Me.Enabled = True
                                Call HideEditor(False)
                                Spread.Focus()
                                Call ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                                w_Result = MessageBox.Show("伝区が " & m_Denku(w_DenkuIdx).DENKU_RM & " の場合、通常は" & C_CRLF & C_CRLF & _
                                                        "   数量･重量＝ " & w_Val & " 、単価＝ " & w_Val2 & " 、金額＝ " & w_Val3 & C_CRLF & C_CRLF & _
                                                        "で入力しておく必要があります。（行No＝" & .Bd(w_Lngi_i).LINE_NO & "）" & C_CRLF & _
                                                        "このまま続行してもよろしいですか？", _
                                                        C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                                Me.Enabled = False

                                ' Yes clears the position and the message and moves on to the next
                                ' record. No clears only the message and returns the cell
                                ' position.
                                If w_Result = DialogResult.Yes Then
                                    PO_ErrRow = C_ERR_ROW_NOTHING
                                    PO_ErrCol = C_ERR_COL_NOTHING
                                    PO_ErrMsg = ""
                                Else
                                    PO_ErrMsg = ""
                                    Exit Try
                                End If

                            End If
                        End If
                    End If
                Next w_Lngi_i


            End With


            '2012.08.27
            If m_BdTotal.LineCnt = 0 Then
                ' LineCnt is checked only after the detail loop. With no lines, the error points
                ' at the product code cell of the first record (record 0).
                PO_ErrRow = 0 + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                PO_ErrMsg = "明細を1行以上入力して下さい。"
                Exit Try
            End If
            '2012.08.29
            If m_BdTotal.LineCnt > 200 Then
                ' Over 200 lines, the error points at the slip-category cell of the last record.
                ' Example: Bd.Count = 201 with DanSuu = 2 gives row 400 + Dan.
                PO_ErrRow = (m_PrdNew.Bd.Count - 1) * m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.DENKU_RM).Dan
                PO_ErrCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu
                PO_ErrMsg = "明細が" & 200 & "行を超えています。"
                Exit Try
            End If

            w_Ret = RTN_OK
        Catch ex As Exception
            ' The exception message is combined with the declaring type and the name of this
            ' method, taken from the current stack frame; w_Ret stays RTN_NG.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & _
                        vbCrLf & sf.GetMethod.Name
        End Try

        ' Only RTN_OK means every check passed or was accepted by the user; all other paths return
        ' RTN_NG.
        Return w_Ret
    End Function

End Class
