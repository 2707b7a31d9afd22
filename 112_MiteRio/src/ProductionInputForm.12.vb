' Moves production slip data between working structures and the header controls, and validates the
' header before new entry, editing or deleting. The two ErrCheck functions fill the shared fields
' m_PrdNew, m_PrdOld, m_Target, _orderName and m_Kanseihin from the slip store, the order line and
' the product master. SetHd_FromStruct displays a header and reads m_Kanseihin and the lot counts,
' so those fields must be loaded before it is called. For edit and delete, ErrCheck_Edit_1 also
' clears m_GamenKyoka permission flags when the slip falls outside the allowed date range or
' numbering range. HensuuClear_On_DataInput resets that working state and empties the grid, and
' SubModeInit sends a detail-input mode back to its key-input mode.
Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

#Region " メソッド "

#Region "画面制御系メソッド"

    ''' <summary>
    ''' 新規モード（親子・同時新規）で同時表示しているＨＥＡＤ部に構造体の値をセットする
    ''' </summary>
    ''' <param name="PI_HdNew">[IN]生産ＤＢデータ　ＨＥＡＤ部（新規登録）</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>処理結果(0:成功、0以外:失敗)</returns>
    Private Function SetHd_FromStruct(ByRef PI_HdNew As ProductionSlipStore.ProductionHeader, ByRef PO_ErrMsg As String) As Integer

        ' The result starts at -255, so any early Exit Function or exception reports failure; only
        ' reaching the end sets 0. A failed person lookup exits with -255 and an empty PO_ErrMsg.
        SetHd_FromStruct = -255
        Try
            PO_ErrMsg = ""

            txtDenYmd.Text = PI_HdNew.DEN_YMD
            ' Modified is cleared after each value is loaded, so the loaded data is not counted as
            ' a user edit.
            txtDenYmd.Modified = False

            ' Searches with FK02Siyokbn.SiyoAll. A negative result aborts, and on success the
            ' found record is read from FK02.gusrFK02_Tanto.
            If FK02.FK02_Search_Tanto(PI_HdNew.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then Exit Function
            m_Tanto = FK02.gusrFK02_Tanto
            txtTanCd.Text = m_Tanto.TAN_CD.Trim
            txtTanCd.Modified = False
            lblTanRm.Text = m_Tanto.TAN_RM.Trim
            lblJigyouRm.Text = m_Tanto.JIGYOU_RM

            txtStartYmd.Text = PI_HdNew.START_YMD
            txtStartYmd.Modified = False

            txtEndYmd.Text = PI_HdNew.END_YMD
            txtEndYmd.Modified = False

            ' The warehouse box is blanked first, so it stays empty unless FK01.gunyUSE_SOUKO is
            ' Ari. Tag holds the code and Text holds the name.
            txtSoukoRm.Tag = ""
            txtSoukoRm.Text = ""
            If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                txtSoukoRm.Tag = PI_HdNew.SOUKO_CD
                txtSoukoRm.Text = PI_HdNew.SOUKO_RM
                With txtSoukoRm
                    ' The warehouse is locked once the sum of the old slip's three lot counts is
                    ' above zero. For example, LotUriCnt 0 + LotNskCnt 1 + LotPrdCnt 0 = 1, so the
                    ' box is disabled and read-only.
                    If m_PrdOld.LotUriCnt + m_PrdOld.LotNskCnt + m_PrdOld.LotPrdCnt > 0 Then
                        .Enabled = False
                        .ReadOnly = True
                    Else
                        .Enabled = True
                        .ReadOnly = False
                    End If
                End With
            End If

            txtLotNo.Text = PI_HdNew.LOT_NO.Trim
            txtLotNo.Modified = False

            ' Lot number and sell-by date are enabled only when the finished product's LOT_FL is
            ' Lot. They become read-only when the lot counts in m_PrdNew sum above zero.
            txtLotNo.Enabled = (m_Kanseihin.LOT_FL = FKDef.genmLotFl.Lot)
            txtLotNo.ReadOnly = (m_PrdNew.LotUriCnt + m_PrdNew.LotNskCnt + m_PrdNew.LotPrdCnt > 0)
            ' A LOT_RENBAN of 0 is shown as a blank label instead of "0".
            If PI_HdNew.LOT_RENBAN = 0 Then
                lblLotRenban.Text = ""
            Else
                lblLotRenban.Text = PI_HdNew.LOT_RENBAN
            End If
            txtSellByYmd.Text = PI_HdNew.SELL_BY_YMD
            txtSellByYmd.Modified = False
            txtSellByYmd.Enabled = (m_Kanseihin.LOT_FL = FKDef.genmLotFl.Lot)
            txtSellByYmd.ReadOnly = (m_PrdNew.LotUriCnt + m_PrdNew.LotNskCnt + m_PrdNew.LotPrdCnt > 0)

            lblGTankaFl.Text = PI_HdNew.G_TANKA_FL

            lblJurTani.Text = PI_HdNew.JUR_TANI
            txtSur.Value = PI_HdNew.SUR
            txtSur.Modified = False
            txtJur.Value = PI_HdNew.JUR
            txtJur.Modified = False
            txtKikaku.Text = PI_HdNew.KIKAKU
            txtBikou.Text = PI_HdNew.BIKOU
            txtMemo.Text = PI_HdNew.MEMO

            cboTaniNm.Text = PI_HdNew.TANI_NM

            '------------------------------------------------------------
            '受注参照部
            '------------------------------------------------------------
            OrderNoHeaderText.Text = _orderName.Hd_JYU_NO
            ' The order reference labels come from _orderName, not from PI_HdNew. They show
            ' whatever Read_D07_JYU_BD last loaded, or the cleared values after Initialize.
            SetNumericLabelText(lblJLineNo_Hd, _orderName.LINE_NO)

            lblNoukiYmd.Text = Com06.ToYMDFormat(_orderName.NOUKI_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            SetNumericLabelText(lblJyuSur, _orderName.SUR)
            SetNumericLabelText(lblJyuJur, _orderName.JUR)
            lblJyuTankaFl.Text = _orderName.TANKA_FL
            SetNumericLabelText(lblJyuTanka, _orderName.TANKA)
            SetNumericLabelText(lblJyuKin, _orderName.KIN)
            '------------------------------------------------------------

            SetHd_FromStruct = 0


        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message names this
            ' class and method after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name


        End Try
    End Function

    ''' <summary>
    ''' モードに応じてサブモードを初期状態に戻す
    ''' </summary>
    Private Sub SubModeInit()
        Dim strErrMsg As String = ""
        Dim PL_FocusCtl As Control = Nothing

        Try
            ' Each detail-input mode returns to its matching key-input mode. Other modes change
            ' nothing and only get the focus handling in Finally.
            Select Case m_Mode
                Case MyMode.AddDetailInput
                    ' Confirmation is asked only while btnF5 is enabled. If the user answers No,
                    ' Exit Sub still runs Finally, and because PL_FocusCtl is still Nothing, focus
                    ' moves to the next control in HeaderPanel.
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、完成品商品指定へ戻ります。よろしいですか？", _
                                            C_GAMEN_NAME, _
                                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                    End If
                    Call SubChangeMode(MyMode.AddKeyInput)
                    PL_FocusCtl = OrderNoBox

                Case MyMode.EditDetailInput
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", _
                                            C_GAMEN_NAME, _
                                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                    End If
                    Call SubChangeMode(MyMode.EditKeyInput)
                    PL_FocusCtl = txtDenNo
                    ' After the mode change, when m_bAutoDenpyoBox is set, an F4 key press is
                    ' passed straight to the slip-number KeyDown handler.
                    If m_bAutoDenpyoBox Then Call txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))

                ' Delete mode goes back without asking for confirmation.
                Case MyMode.DeleteDetailInput
                    Call SubChangeMode(MyMode.DeleteKeyInput)
                    PL_FocusCtl = txtDenNo
                    If m_bAutoDenpyoBox Then Call txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' The chosen control gets focus only if it is enabled; otherwise
                ' Com09.SetFocusToNextControl picks one inside HeaderPanel.
                If PL_FocusCtl IsNot Nothing AndAlso PL_FocusCtl.Enabled = True Then
                    PL_FocusCtl.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, HeaderPanel, True, True, True)
                End If
                PL_FocusCtl = Nothing
            Catch ex As Exception
                '・フォーカス移動の失敗が本処理（サブモードの初期化）の失敗に影響すべきでないため、特にエラー処理せずスルーする
            End Try

            ' Any error is shown only after focus handling, so a failure in the mode change still
            ' leaves focus set.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 各種変数（ファイルから読込んだマスタデータを保持するデータセット等）をクリア
    ''' </summary>
    ''' <remarks>Mode_データ入力中変更時のみクリアし、Mode_通常時にはクリアしない。</remarks>
    Private Sub HensuuClear_On_DataInput()
        Dim strErrMsg As String = ""

        Try
            '-----------------------------------------------
            'ヘッダ部
            '-----------------------------------------------
            'データ表示中にデータ部に触れさせないため、変数クリア時(F5:取消押下時など)にもTrue固定する
            Dim PL_Ctl As Control = HeaderPanel
            ' Header controls are enabled again even when called from a cancel.
            Call SetChildCtrlEnabled(PL_Ctl, True)

            'Modifiedフラグリセット
            Call InitChildCtrlModified(New Control() {pnlKey, HeaderPanel, _
                                                      pnlBd_Total})
            'データ部
            '-----------------------------------------------
            m_curRow = -1
            m_curCol = -1
            ' The floating cell editor is hidden and released together with the row and column
            ' reset, so no editor is left over the grid that is emptied next.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            ' Setting RowCount to 0 removes every detail row.
            spd1_Main.RowCount = 0  'スプレッド内容クリア

            '-----------------------------------------------
            'その他変数初期化
            '-----------------------------------------------
            m_GamenKyoka.Initialize()
            ' m_PrdOld is not reset here. ErrCheck_Edit_1 overwrites it through GetOneDenpyo
            ' before it is used.
            m_PrdNew.Initialize()
            _orderName.Initialize()
            m_BdTotal.Initialize()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name


        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "入力チェック系メソッド"

    ''' <summary>
    ''' 新規登録（親子同時登録、複数伝票同時作成の場合は親レコード）時のヘッダ部入力チェック
    ''' </summary>
    ''' <param name="PO_FocusCtl">[OUT]フォーカス設定するコントロール</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:OK 非0:チェックエラー</returns>
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Control, _
                                    ByRef PO_ErrMsg As String) As Integer

        'Return値初期化
        ErrCheck_Add_1 = -255

        Dim intRet As Integer
        ' Only the return code of GetDenpyoLst is used; the list contents are not read.
        Dim ListPrdHd As New List(Of ProductionSlipStore.ProductionHeader)

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""
            ' Called before any check. Its return value is not examined.
            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            '-------------------------------------------------
            '伝票No（入力の場合）
            '-------------------------------------------------
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                ' The slip number is required and checked for duplicates only when SAIBANHOU is
                ' Nyuryoku.
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    Exit Function
                End If

                'OUTパラも使って確認（一覧表示と同じデータ）
                With _productionRecord.m_Joken
                    ' The condition is reset, then the From and To bounds are both set to the
                    ' entered number, so the search matches exactly that slip number.
                    .Initialize()
                    .DenNo_Fr = txtDenNo.Text
                    .DenNo_To = txtDenNo.Text
                End With
                intRet = _productionRecord.GetDenpyoLst(ListPrdHd, PO_ErrMsg, _
                                                        True)
                ' 15 means nothing was found, so the check continues. 0 means the number exists:
                ' the user is asked with No as the default, and No exits with focus on txtDenNo
                ' and an empty message. Any other code exits with the message from GetDenpyoLst.
                If intRet = 15 Then
                    '条件にかかる明細が１件もない＝登録OK

                ElseIf intRet = 0 Then
                    '最初の1件でHITした場合（条件にかかる明細が既に存在）
                    If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf & _
                                        "この伝票Noで新規伝票の作成を続行しますか？", _
                                        C_GAMEN_NAME, _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                        PO_FocusCtl = txtDenNo
                        Exit Function
                    End If

                Else
                    'その他エラー
                    Exit Function
                End If
            End If

            '-------------------------------------------------
            '商品マスタ上の商品
            '-------------------------------------------------
            If txtKanseihinCd.Text = "" Then
                PO_FocusCtl = txtKanseihinCd
                PO_ErrMsg = "完成品商品コードを入力して下さい。"
                Exit Function
            End If
            ' A JDATA_NO of 0 means the product was entered directly. Otherwise the order line
            ' identified by JDATA_NO and JMEI_SEQ is read into _orderName, and its HIN_CD replaces
            ' the product code.
            If m_Target.JDATA_NO = 0 Then
                If txtKanseihinCd.Text = "" Then
                    PO_FocusCtl = txtKanseihinCd
                    PO_ErrMsg = "完成品コードを入力して下さい。"
                    Exit Function
                End If

            Else
                'T07受注明細データより完成品部分を読込む
                intRet = Read_D07_JYU_BD(m_Target.JDATA_NO, m_Target.JMEI_SEQ, _orderName, PO_ErrMsg)
                If intRet <> 0 Then
                    PO_FocusCtl = OrderNoBox
                    ' Only 15 gets the "deleted" text; other nonzero results keep the message
                    ' returned by the read.
                    If intRet = 15 Then PO_ErrMsg = "指定された受注明細は既に削除されています。"
                    Exit Function

                Else
                    SetNumericLabelText(lblJLineNo, _orderName.LINE_NO)
                    txtKanseihinCd.Text = _orderName.HIN_CD
                    txtKanseihinCd.Modified = False
                End If
            End If

            '-------------------------------------------------
            '商品マスタ上の商品
            '-------------------------------------------------
            intRet = FK02.FK02_Search_Hin(txtKanseihinCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            If intRet <> 0 Then
                PO_FocusCtl = txtKanseihinCd
                If intRet = 15 Then
                    PO_ErrMsg = "指定された商品は既に削除されています。"
                End If
                Exit Function

            Else
                m_Kanseihin = FK02.gusrFK02_Hin
                lblKanseihinNm.Text = String.Concat(m_Kanseihin.HIN_NM.Trim, _
                                                    " ", m_Kanseihin.HIN_NM2.Trim)
                ' The product must have KOUSEI_FL KanseiHin; otherwise focus goes to the order
                ' number box.
                If m_Kanseihin.KOUSEI_FL <> FKDef.genmKouseiFl.KanseiHin Then
                    PO_FocusCtl = OrderNoBox
                    PO_ErrMsg = "指定された商品は完成品ではありません。"
                    Exit Function
                End If
            End If

            Call ResetKjnDate("", "", False)

            '--------------------------------
            '商品マスタより初期値セット（受注より=受注明細デフォルト、任意入力=その他auto）
            '--------------------------------
            If m_Target.JDATA_NO = 0 Then
                'Null=完成品単独作成である場合、商品マスタ値
                m_PrdNew.SOUKO_CD = m_Kanseihin.SOUKO_CD.Trim
                ' The return of the warehouse search is ignored, so the name comes from whatever
                ' FK02.gusrFK02_Souko holds afterwards. Defaults from the master set SUR to 1 and
                ' JUR to TANI_JUR.
                Call FK02.FK02_Search_Souko(m_Kanseihin.SOUKO_CD, False, FK02.FK02Siyokbn.SiyoAll, "", -1) '倉庫名称設定
                m_PrdNew.SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                m_PrdNew.SUR = 1
                m_PrdNew.TANI_NM = m_Kanseihin.TANI_NM
                m_PrdNew.JUR = m_Kanseihin.TANI_JUR
                m_PrdNew.G_TANKA_FL = m_Kanseihin.G_TANKA_FL
                m_PrdNew.KIKAKU = m_Kanseihin.HIN_NM2
                m_PrdNew.BIKOU = ""
            Else
                'Nullでない＝受注より作成する場合、受注明細値
                m_PrdNew.SOUKO_CD = _orderName.SOUKO_CD.Trim
                ' When built from an order, the warehouse, quantities, unit, unit-price flag, spec
                ' and remarks are copied from the order line.
                m_PrdNew.SOUKO_RM = _orderName.SOUKO_RM.Trim
                m_PrdNew.SUR = _orderName.SUR
                m_PrdNew.TANI_NM = _orderName.TANI_NM
                m_PrdNew.JUR = _orderName.JUR
                m_PrdNew.G_TANKA_FL = _orderName.G_TANKA_FL
                m_PrdNew.KIKAKU = _orderName.KIKAKU
                m_PrdNew.BIKOU = _orderName.BIKOU
            End If

            '-------------------------------------------------
            '部材数量計算基となる部材構成をデータリスト上に展開
            '-------------------------------------------------
            intRet = Read_M52_HIN_Buzai(txtKanseihinCd.Text, m_Target.JDATA_NO, OrderNoBox.Text, m_Target.JMEI_SEQ, _
                                        m_PrdNew.SUR, m_PrdNew.Bd, PO_ErrMsg)
            ' Read_M52_HIN_Buzai expands the component list into m_PrdNew.Bd using m_PrdNew.SUR,
            ' which is set just above. Only a negative result fails the check; a positive result
            ' is accepted.
            If intRet < 0 Then
                Exit Function
            End If

            'Return値設定
            ErrCheck_Add_1 = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    ''' 修正ボタン押下時のヘッダ部入力チェック
    ''' </summary>
    ''' <param name="PO_FocusCtl">[OUT]フォーカス設定するコントロール</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_IsQuickEdit">[省略可]（①F12関数ボタン、②ガイドから選択、の場合）True</param>
    ''' <returns>0:OK 非0:チェックエラー</returns>
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control, _
                                     ByRef PO_ErrMsg As String, _
                                     Optional ByVal PI_IsQuickEdit As Boolean = False) As Integer
        'Return値初期化
        ErrCheck_Edit_1 = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""
            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            'チェック用にプライマリデータセットから生産データヘッダを読込む
            If PI_IsQuickEdit = False AndAlso txtDenNo.Text = "" Then
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Exit Function
            End If
            Dim intRet As Integer = _productionRecord.GetOneDenpyo(m_Target.DATA_NO, m_PrdOld, PO_ErrMsg, _
                                                                   False, True)
            If intRet <> 0 Then
                PO_FocusCtl = txtDenNo
                ' Return 15 gives a "deleted" message with the data number on the quick path, and
                ' "does not exist" otherwise.
                If intRet = 15 Then
                    If PI_IsQuickEdit Then
                        PO_ErrMsg = "指定された生産伝票は既に削除されています。" & vbCrLf & _
                                    "（生産データヘッダ　データNo[" & m_Target.DATA_NO & "]）"
                    Else
                        PO_ErrMsg = "入力された伝票Noは存在しません。"
                    End If
                End If
                Exit Function
            End If

            'F12関数ボタン、選択画面からのクイック表示の場合、項目クリア後の再設定
            If PI_IsQuickEdit Then
                ' On the quick path the slip-number box is refilled from the loaded slip.
                txtDenNo.Text = m_PrdOld.DEN_NO
                txtDenNo.Modified = False
            End If

            '▼ｈｄ構造体の値をコピー
            intRet = _productionRecord.CopyHdStruct(m_PrdOld, m_PrdNew, PO_ErrMsg)
            If intRet <> 0 Then
                PO_ErrMsg = "生産データ構造体のコピーに失敗しました。" & vbCrLf & _
                            PO_ErrMsg
                Exit Function
            End If

            '▼キー等の保存
            With m_Target
                ' m_Target takes its order keys and rounding flag from the loaded slip, so later
                ' order reads use the slip's own order line.
                .JDATA_NO = m_PrdNew.JDATA_NO
                .JMEI_SEQ = m_PrdNew.JMEI_SEQ
                .KNG_HSU_FL = m_PrdNew.KANSEIHIN_KNG_HSU_FL
            End With

            With m_PrdNew
                OrderNoBox.Text = .JYU_NO
                OrderNoBox.Modified = False
                txtKanseihinCd.Text = .KANSEIHIN_CD
                txtKanseihinCd.Modified = False
                lblKanseihinNm.Text = .KANSEIHIN_NM1 & " " & .KANSEIHIN_KIKAKU
            End With

            'マスタ除外無で完成品の商品マスタ取得
            intRet = FK02.FK02_Search_Hin(txtKanseihinCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            If intRet <> 0 Then
                If intRet = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "完成品の商品マスタが削除されています。"
                End If
                Exit Function
            Else
                m_Kanseihin = FK02.gusrFK02_Hin
                With m_PrdNew
                    ' The reference dates are reset from the slip's YOTEI_YMD and START_YMD.
                    ResetKjnDate(.YOTEI_YMD, .START_YMD, False)
                End With
            End If

            FK01.FK01_WriteOpeLog("表示", "")

            '------------------------------------
            '受注明細データを読込む（※受注より作成した場合以外は無いため、戻り値は15想定）
            '------------------------------------
            intRet = Read_D07_JYU_BD(m_Target.JDATA_NO, m_Target.JMEI_SEQ, _orderName, PO_ErrMsg)

            Dim bExpired As Boolean
            ' In edit modes, the restrictions apply only when m_Kengen.Edit is True and they clear
            ' all five permission flags. Every other mode clears only DbKousin and also checks lot
            ' issues.
            Select Case m_Mode
                Case MyMode.EditKeyInput, MyMode.EditDetailInput
                    If m_Kengen.Edit = True Then
                        '入力可能年（自）範囲外の場合、ＤＢ更新不可
                        If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                            ' The slip is not rejected: the function still returns 0, and the
                            ' cleared m_GamenKyoka flags make the form view-only. A blank limit
                            ' skips the check.
                            If FK01.gunyINP_MIN_YMD > m_PrdNew.DEN_YMD Then
                                With m_GamenKyoka
                                    .EditValue = False
                                    .RowAdd = False
                                    .RowDel = False
                                    .RowMov = False
                                    .DbKousin = False
                                End With

                                ' On the quick path the form is shown first, so the warning
                                ' appears over it.
                                If PI_IsQuickEdit Then
                                    Call Me.Show()
                                End If

                                MessageBox.Show("指定されたデータは、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、修正できません。", _
                                                C_GAMEN_NAME, _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Exclamation)
                            End If
                        End If

                        '一般ユーザーの場合
                        '入力可能年（至）範囲外の場合、ＤＢ更新不可
                        If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                            If m_PrdNew.DEN_YMD > FK01.gunyINP_MAX_YMD Then

                                With m_GamenKyoka
                                    .EditValue = False
                                    .RowAdd = False
                                    .RowDel = False
                                    .RowMov = False
                                    .DbKousin = False
                                End With

                                If PI_IsQuickEdit Then
                                    Call Me.Show()
                                End If

                                MessageBox.Show("指定されたデータは、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、修正できません。", _
                                                C_GAMEN_NAME, _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Exclamation)
                            End If
                        End If

                        '管理マスタ上の対象ユーザー．採番番号開始（自）～採番番号開始（至）外データのため更新NG
                        bExpired = False
                        ' A MAX_NO of 0 means no upper limit. For example, with MIN_NO 1000,
                        ' MAX_NO 0 and DATA_NO 1500 the slip stays editable; with MIN_NO 1000,
                        ' MAX_NO 2000 and DATA_NO 2500 it is flagged.
                        If m_Saiban.MAX_NO <> 0 Then
                            If m_Saiban.MIN_NO > m_PrdNew.DATA_NO OrElse m_Saiban.MAX_NO < m_PrdNew.DATA_NO Then
                                bExpired = True
                            End If
                        Else
                            If m_Saiban.MIN_NO > m_PrdNew.DATA_NO Then
                                bExpired = True
                            End If
                        End If
                        If bExpired Then
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With

                            If PI_IsQuickEdit Then
                                Call Me.Show()
                            End If

                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & vbCrLf & _
                                            "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & _
                                            "　拠点間で採番範囲が重複しないように設定されています。）", _
                                            C_GAMEN_NAME, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Exclamation)
                        End If
                    End If


                ' For delete and any other mode, m_Kengen is not consulted, and each failed rule
                ' clears only DbKousin.
                Case Else
                    '入力可能年（自）範囲外の場合、ＤＢ更新不可
                    If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                        If FK01.gunyINP_MIN_YMD > m_PrdNew.DEN_YMD Then
                            m_GamenKyoka.DbKousin = False

                            MessageBox.Show("指定されたデータは、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、削除できません。", _
                                            C_GAMEN_NAME, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Exclamation)
                        End If
                    End If

                    '一般ユーザーの場合
                    '入力可能年（至）範囲外の場合、ＤＢ更新不可
                    If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                        If m_PrdNew.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                            m_GamenKyoka.DbKousin = False

                            MessageBox.Show("指定されたデータは、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、削除できません。", _
                                             C_GAMEN_NAME, _
                                             MessageBoxButtons.OK, _
                                             MessageBoxIcon.Exclamation)
                        End If
                    End If

                    '管理マスタ上の対象ユーザー．採番番号開始（自）～採番番号開始（至）外データのため更新NG
                    bExpired = False
                    If m_Saiban.MAX_NO <> 0 Then
                        If m_Saiban.MIN_NO > m_PrdNew.DATA_NO OrElse m_Saiban.MAX_NO < m_PrdNew.DATA_NO Then
                            bExpired = True
                        End If
                    Else
                        If m_Saiban.MIN_NO > m_PrdNew.DATA_NO Then
                            bExpired = True
                        End If
                    End If
                    If bExpired Then
                        m_GamenKyoka.DbKousin = False

                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & vbCrLf & _
                                        "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & _
                                        "　拠点間で採番範囲が重複しないように設定されています。）", _
                                        C_GAMEN_NAME, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Exclamation)
                    End If

                    'ロット商品の出庫済みは削除NG
                    If m_PrdNew.LotUriCnt + m_PrdNew.LotNskCnt + m_PrdNew.LotPrdCnt <> 0 Then
                        m_GamenKyoka.DbKousin = False

                        MessageBox.Show("出庫済みのロット商品のため、この生産伝票を削除することはできません。", _
                                        C_GAMEN_NAME, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Exclamation)
                    End If
            End Select

            'Return値設定
            ErrCheck_Edit_1 = 0


        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    ''' 数値がセットされる項目でラベル使用物の表示設定
    ''' </summary>
    ''' <param name="PI_Label">[IN/OUT]対象のコントロール</param>
    ''' <param name="PI_Value">設定値</param>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, _
                                    ByVal PI_Value As Object)
        ' A Nothing label is ignored.
        If PI_Label Is Nothing Then Exit Sub

        With PI_Label
            ' Negative numbers turn red, except on lblJLineNo. Non-numeric values reset the colour
            ' to black.
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 AndAlso PI_Label.Name <> lblJLineNo.Name Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If
            ' The text is cleared first, so a non-numeric value such as "" leaves the label blank.
            .Text = ""
            If IsNumeric(PI_Value) Then
                Select Case PI_Label.Name
                    Case lblJLineNo.Name, lblJLineNo_Hd.Name
                        ' Line-number labels show an integer and stay blank for 0. CInt rounds
                        ' half to even, so 2.5 shows as 2.
                        If IsNumeric(PI_Value) AndAlso CInt(PI_Value) <> 0 Then
                            .Text = CInt(PI_Value)
                        End If

                    Case lblJyuSur.Name
                        ' Quantity, weight and unit-price labels use the display formats held in
                        ' FK01.
                        .Text = Format(CDec(PI_Value), FK01.gstrFmtSurSyosuDisp)

                    Case lblJyuJur.Name
                        .Text = Format(CDec(PI_Value), FK01.gstrFmtJurSyosuDisp)

                    Case lblJyuTanka.Name
                        .Text = Format(CDec(PI_Value), FK01.gstrFmtTankaSyosuDisp)

                    Case Else
                        ' Other labels, such as lblJyuKin, use "#,##0": 1234567.8 shows as
                        ' "1,234,568", and -1500 shows as "-1,500" in red.
                        .Text = Format(CDec(PI_Value), "#,##0")
                End Select
            End If
        End With
    End Sub

#End Region

#End Region

End Class
