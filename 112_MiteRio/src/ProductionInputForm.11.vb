' Drives the production slip screen's description line and its moves between modes. Header modes
' clear or number the slip and then focus the first key field. Detail modes disable the form while
' they load. Each detail mode then runs the same sequence: validate the key and copy it into
' m_PrdNew, show the header from m_PrdNew, load the slip-type list, fill the grid from
' m_PrdNew.Bd, refresh totals and switch mode. Every mode routine gathers its errors in strMsg and
' shows them from the Finally block after focus is placed. An early Exit Sub still reaches that
' block.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports COM01

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

    '=========================================================================================
    '   Sub     : ShowSetumei
    '   Purpose : 説明欄に説明を表示
    '=========================================================================================
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, _
                            Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        '----- 説明欄をクリア -----
        lblSetumei.Text = ""

        '----- 項目名称別に説明欄にメッセージ設定 -----
        Select Case PI_CtrlName
            Case txtDenNo.Name      '(ヘッダー)伝票№
                lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します"
            Case OrderNoBox.Name      '(ヘッダー)受注№
                lblSetumei.Text = "【受注No】新規時のみ入力可能です。F4(space)=受注明細検索画面。伝票登録後の変更はできません"
            Case txtKanseihinCd.Name '(ヘッダー)完成品商品コード
                lblSetumei.Text = "【完成品商品コード】新規時のみ必須項目です。伝票登録後の変更はできません"
            Case txtDenYmd.Name     '(ヘッダー)伝票日付
                lblSetumei.Text = "【伝票日付】必須項目です"
            Case txtTanCd.Name      '(ヘッダー)担当者コード
                lblSetumei.Text = "【担当者】新規時はログオン担当者が初期設定されます。必須項目です"
            Case txtStartYmd.Name   '(ヘッダー)出庫日
                lblSetumei.Text = "【出庫日】必須項目です"
            Case txtEndYmd.Name     '(ヘッダー)入庫日
                lblSetumei.Text = "【入庫日】必須項目です"
            Case txtSoukoRm.Name    '(ヘッダー)倉庫
                lblSetumei.Text = "【倉庫】完成品商品の入庫先倉庫を入力します。 F4=倉庫別在庫一覧画面、space=倉庫参照"
            Case txtLotNo.Name      '(ヘッダー)ＬＯＴ№
                lblSetumei.Text = "【LOTNo】ロット管理商品の場合に入力します"
            Case txtSellByYmd.Name  '(ヘッダー)賞味期限
                lblSetumei.Text = "【賞味期限】ロット管理商品の場合に賞味期限を入力します"
            Case txtSur.Name       '(ヘッダー)数量
                lblSetumei.Text = "【数量】完成品商品の数量を入力します"
            Case txtJur.Name    '(ヘッダー)重量
                lblSetumei.Text = "【重量】完成品商品の重量を入力します"
            Case txtTanka.Name      '(ヘッダー)単価
                lblSetumei.Text = "【受入単価】完成品商品の単価を入力します"
            Case txtKikaku.Name     '(ヘッダー)規格
                ' The spec-field caption comes from gstrKIKAKU_TITLE, so the label follows
                ' whatever title the setting holds rather than a fixed word.
                lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】完成品商品の" & gstrKIKAKU_TITLE & "を入力します"
            Case cboTaniNm.Name     '(ヘッダー)単位
                lblSetumei.Text = "【単位】完成品商品の単位を入力します。ﾛｯﾄ管理する商品のみ入力できます。"
            Case txtBikou.Name      '(ヘッダー)備考
                lblSetumei.Text = "【備考】この伝票に関するコメント等を入力します"
            Case txtMemo.Name       '(ヘッダー)メモ
                lblSetumei.Text = "【メモ】任意項目です。Ctrl+Enterで改行できます"
            '----- ファンクションボタン -----
            Case btnF5.Name
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"
            Case btnF7.Name
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"
            Case btnF8.Name
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"
            Case btnF9.Name
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"
            Case btnF10.Name
                lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います"
            Case btnF11.Name
                lblSetumei.Text = "【明細拡大】基本情報を小さくして明細情報を広げます"
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else

                '----- SPREAD明細部項目の場合 -----
                Dim intFldIdx As Integer = Nothing  '列インデックス
                Dim intDanIdx As Integer = 0        '段インデックス

                ' GetSpdFldIdx converts the grid row and column into a logical field index and a
                ' tier index, using the layout in m_SpdInfo. The field index selects the
                ' description. The tier index is fetched but not used here.
                Call SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, intFldIdx, intDanIdx)

                Select Case intFldIdx
                    Case fldId.DelChk   '削除
                        lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"
                    Case fldId.DENKU_RM    '伝区
                        lblSetumei.Text = "【伝区】リストから選択して下さい"
                    Case fldId.HIN_CD   'コード
                        lblSetumei.Text = "【材料商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります"
                    Case fldId.HIN_NM1 '品名
                        lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます"
                    Case fldId.KIKAKU '規格
                        lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】商品コード入力時にマスタの" & gstrKIKAKU_TITLE & "が自動設定されます"
                    Case fldId.SOUKO_RM, fldId.SOUKO_CD   '倉庫
                        '---- 倉庫を使用する場合 -----
                        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【倉庫】商品コード入力時にマスタの倉庫が自動設定されます。 F4=倉庫別在庫一覧画面、space=倉庫参照"
                        End If
                    Case fldId.LOT_NO  'ＬＯＴ№
                        lblSetumei.Text = "【LOTNo】ロット管理商品の場合に入力します"
                    Case fldId.LOT_RENBAN '連番
                        lblSetumei.Text = "【LOT連番】LOTNo入力時に自動表示されます"
                    Case fldId.SELL_BY_YMD  '賞味期限
                        lblSetumei.Text = "【賞味期限】LOTNo入力時に自動表示されます"
                    Case fldId.G_TANKA_FL   '単価区分
                        lblSetumei.Text = "【原単価区分】P=員数×単価、K=重量×単価、のいずれかを指定できます。この指定に応じて発注金額が自動計算されます"
                    Case fldId.KOUSEI_SUR   '数量（指示）
                        lblSetumei.Text = "【構成数量】完成品１つに要する部品の数量を入力します"
                    Case fldId.SUR '数量（予定)
                        lblSetumei.Text = "【所要数量】自動的に計算されますので基本的には入力不要です"
                    Case fldId.TANI_NM   '単位
                        lblSetumei.Text = "【単位】材料商品コード入力時にマスタの単位が自動設定されます"
                    Case fldId.KOUSEI_JUR   '重量（指示）
                        lblSetumei.Text = "【構成重量】完成品１つに要する部品の重量を入力します"
                    Case fldId.JUR '重量（予定）
                        lblSetumei.Text = "【所要重量】自動的に計算されますので基本的には入力不要です"
                    Case fldId.TANKA  '単価
                        lblSetumei.Text = "【払出単価】材料商品コード入力時に商品の売上原価計算法に応じて自動設定されます"
                    Case fldId.KIN    '金額
                        lblSetumei.Text = "【払出金額】自動的に計算されますので基本的には入力不要です"
                    Case fldId.BIKOU '備考１
                        lblSetumei.Text = "【備考１】この明細に関するコメント等を入力します"
                    Case fldId.BIKOU2 '備考２
                        lblSetumei.Text = "【備考２】この明細に関するコメント等を入力します"
                    Case fldId.CHECK_MK  'チェックマーク
                        lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"
                End Select
        End Select
    End Sub


    '=========================================================================================
    '   MODE処理プロシージャー（ヘッダー情報処理）
    '=========================================================================================
    '=========================================================================================
    '   Sub     : SetAddHeaderMode
    '   Purpose : 新規(キー入力)モードに移行する
    '=========================================================================================
    Private Sub SetAddHeaderMode()

        ' strMsg collects both messages returned by the called routines and exception text. It is
        ' shown once in the Finally block.
        Dim strMsg As String = ""   'メッセージ編集
        Dim strDenNo As String = "" '画面表示する伝票No

        Dim cntlFoucus As Control = Nothing  'フォーカス設定コントロール

        Try

            With m_Saiban
                ' A nonzero return from the numbering call aborts the switch. The Finally block
                ' still runs, so any message the call placed in strMsg is displayed.
                If FK01_GetSaiban(False, "A", m_KjnDate.DefaultDenYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, strMsg, .MIN_NO, .MAX_NO) <> 0 Then
                    Exit Sub
                End If
            End With

            '----- 伝票No表示値を設定 -----
            If m_Saiban.SAIBANHOU = genmSaibanHou.Nyuryoku Then
                strDenNo = ""
                cntlFoucus = txtDenNo
            Else
                strDenNo = m_Saiban.DEN_NO
                If OrderNoBox.TabStop Then
                    cntlFoucus = OrderNoBox
                Else
                    cntlFoucus = txtKanseihinCd
                End If
            End If

            '----- 伝票構造体の初期化と画面クリア -----
            m_Target.Initialize()
            txtDenNo.Text = strDenNo
            ' Each programmatic assignment is followed by resetting Modified, so the control
            ' reports no user edit after the screen is cleared.
            txtDenNo.Modified = False
            OrderNoBox.Text = ""
            OrderNoBox.Modified = False
            txtKanseihinCd.Text = ""
            txtKanseihinCd.Modified = False
            lblKanseihinNm.Text = ""

            '----- モードを"新規1"に設定 -----
            Call SubChangeMode(MyMode.AddKeyInput)

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message ends with this
            ' form's type name and this routine's name.
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Focus errors are swallowed by this inner Try so the collected message is still shown
            ' afterwards.
            Try
                '----- フォーカス設定 -----
                Me.Show()       '再表示
                ' Me.Show is called before focusing. A disabled or unset target falls back to the
                ' next focusable control inside the key panel.
                If cntlFoucus IsNot Nothing AndAlso cntlFoucus.Enabled Then
                    cntlFoucus.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                cntlFoucus = Nothing

            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '=========================================================================================
    '   Sub     : SetEditHeaderMode(PI_Mode)
    '   Purpose : 修正/削除(キー入力)モードへの移行処理
    '=========================================================================================
    Private Sub SetEditHeaderMode(ByVal PI_Mode As MyMode)

        ' Same message and focus pattern as the new-key mode routine.
        Dim strMsg As String = ""   'メッセージ編集
        Dim cntlFocus As Control = Nothing  'フォーカス設定コントロール

        Try
            '----- モードがEditでなければ -----
            If m_Mode <> MyMode.EditKeyInput AndAlso m_Mode <> MyMode.DeleteKeyInput Then

                '----- 伝票構造体の初期化と画面クリア -----
                m_Target.Initialize()
                txtDenNo.Text = ""
                txtDenNo.Modified = False
                OrderNoBox.Text = ""
                OrderNoBox.Modified = False
                txtKanseihinCd.Text = ""
                txtKanseihinCd.Modified = False
                lblKanseihinNm.Text = ""
            End If

            ' Both edit and delete key-input modes always start at the slip number field.
            cntlFocus = txtDenNo

            '----- モードを設定 -----
            Call SubChangeMode(PI_Mode)


        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                '----- フォーカス設定 -----
                Me.Show()       '再表示
                If cntlFocus IsNot Nothing AndAlso cntlFocus.Enabled Then
                    cntlFocus.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                cntlFocus = Nothing

            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '=========================================================================================
    '   MODE処理プロシージャー（明細情報処理）
    '=========================================================================================
    '=========================================================================================
    '   Sub     : SetAddDetailMode
    '   Purpose : 新規(明細入力)モードに移行する
    '=========================================================================================
    Private Sub SetAddDetailMode()

        Dim strMsg As String = ""   'メッセージ編集
        Dim cntlFoucus As Control = Nothing  'フォーカス設定コントロール

        Try
            ' The form is disabled while the slip loads to block input, and the Finally block
            ' re-enables it on every path.
            Me.Enabled = False

            '----- 入力用変数をクリア -----
            Call HensuuClear_On_DataInput()
            m_PrdOld.Initialize()

            '----- 入力状況の確認／伝票構造体への値コピー ----- 
            If ErrCheck_Add_1(cntlFoucus, strMsg) <> 0 Then
                Exit Sub
            End If

            '----- 伝票構造体へ初期値を設定 -----
            With m_PrdNew
                .DEN_YMD = m_KjnDate.DefaultDenYmd
                .TAN_CD = gstrInpMan
                .START_YMD = m_KjnDate.DefaultDenYmd
                .END_YMD = m_KjnDate.DefaultDenYmd
                .JYU_NO = _orderName.Hd_JYU_NO
                .JLINE_NO = _orderName.LINE_NO
            End With
            If SetHd_FromStruct(m_PrdNew, strMsg) <> 0 Then
                Exit Sub
            End If

            '--- 伝区リストのセット ---
            If FK07_SetDenkuLst("A", m_Denku, cboEditor_Denku, strMsg, _
                                1, "(C06.DENKU_CD IN ('A11', 'A90', 'A91'))", False _
                                ) < 0 Then Exit Sub
            '----- 初期伝区のインデックスを取得 -----
            m_nInitDenkuIdx = FK07_GetDenkuIdx(m_Denku, "A11")

            '----- SPREAD設定と明細構造体への値の取り込み -----
            If SetSpdFromList(m_PrdNew.Bd, strMsg) <> 0 Then
                Exit Sub
            Else
                Dim intRow As Integer
                ' For every detail record marked as lot-managed, the lot selection is run for that
                ' record's first grid row. Each record spans m_SpdInfo.DanSuu rows, so with DanSuu
                ' = 2, record 3 starts at row 6.
                For intRow = 0 To m_PrdNew.Bd.Count - 1
                    If m_PrdNew.Bd(intRow).Hin_LOT_FL = genmLotFl.Lot Then

                        Dim typSelLot As gtypFK13SelLot = Nothing
                        ' Only a zero return applies a lot. The selected lot is kept in
                        ' m_MeisaiInput_LotNo and then written into the row with slip type A11 and
                        ' the record's cost price type.
                        If ShowLotZaikoBox_for_Bd((intRow * m_SpdInfo.DanSuu), False, typSelLot, False) = 0 Then
                            m_MeisaiInput_LotNo = typSelLot
                            Call SpdInput_On_LotNo((intRow * m_SpdInfo.DanSuu), "A11", m_PrdNew.Bd(intRow).G_TANKA_FL, m_MeisaiInput_LotNo.LOT_NO, False, False)
                        End If

                    End If
                Next

            End If

            '----- 合計欄更新 -----
            Call RefreshTotal(-1)

            '----- モードを"新規2"に設定 -----
            Call SubChangeMode(MyMode.AddDetailInput)


        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Try
                '----- フォーカス設定 -----
                If cntlFoucus IsNot Nothing AndAlso cntlFoucus.Enabled Then
                    cntlFoucus.Focus()
                Else
                    ' The fallback focus searches the header panel, not the key panel, because
                    ' detail modes begin after the key has been accepted.
                    Call Com09.SetFocusToNextControl(Me, HeaderPanel, True, True, True)
                End If
                cntlFoucus = Nothing

            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '=========================================================================================
    '   Sub     : SetEditDetailMode(PI_Mode)
    '   Purpose : 修正/削除(明細入力)モードへの移行処理
    '=========================================================================================
    Private Sub SetEditDetailMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""   'メッセージ編集
        Dim cntlFoucus As Control = Nothing  'フォーカス設定コントロール

        Try
            ' Same disable/re-enable and message pattern as the new-detail routine.
            Me.Enabled = False

            '----- 入力用変数をクリア -----
            Call HensuuClear_On_DataInput()
            m_PrdOld.Initialize()

            '----- 修正権限がない場合・削除時は編集不可 -----
            If PI_Mode = MyMode.EditDetailInput And Not m_Kengen.Edit Or PI_Mode = MyMode.DeleteDetailInput Then
                With m_GamenKyoka
                    .EditValue = False
                    .RowAdd = False     '行追加
                    .RowDel = False     '行削除
                    .RowMov = False     '行移動
                End With
            End If

            '----- 入力状況の確認／伝票構造体への値コピー／リスト取得  ----- 
            If ErrCheck_Edit_1(cntlFoucus, strMsg, False) <> 0 Then
                Exit Sub
            End If

            '----- 伝票構造体の値をヘッダーに表示 -----
            If SetHd_FromStruct(m_PrdNew, strMsg) <> 0 Then
                Exit Sub
            End If

            '--- 伝区リストのセット ---
            If FK07_SetDenkuLst("A", m_Denku, cboEditor_Denku, strMsg, _
                                1, "(C06.DENKU_CD IN ('A11', 'A90', 'A91'))", False _
                                ) < 0 Then Exit Sub
            '----- 初期伝区のインデックスを取得 -----
            m_nInitDenkuIdx = FK07_GetDenkuIdx(m_Denku, "A11")

            '----- SPREAD設定と明細構造体への値の取り込み -----
            If SetSpdFromList(m_PrdNew.Bd, strMsg) <> 0 Then
                Exit Sub
            End If

            '----- 合計欄更新 -----
            Call RefreshTotal(-1)

            ' The unit price and amount are assigned from m_PrdNew after the totals are refreshed,
            ' so the header shows the stored record's values when the mode starts. Modified is
            ' reset so this does not count as an edit.
            txtTanka.Value = m_PrdNew.TANKA
            txtTanka.Modified = False
            Call SetNumericLabelText(KinLabel, m_PrdNew.KIN)


            '----- モードを設定 -----
            Call SubChangeMode(PI_Mode)

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Try
                '----- フォーカス設定 -----
                If cntlFoucus IsNot Nothing AndAlso cntlFoucus.Enabled Then
                    cntlFoucus.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, HeaderPanel, True, True, True)
                End If
                cntlFoucus = Nothing

            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '=========================================================================================
    '   Sub     : SetCopyAddDetailMode
    '   Purpose : 複写新規モードに移行する
    '=========================================================================================
    Private Sub SetCopyAddDetailMode()

        Dim strMsg As String = ""                       'メッセージ編集
        Dim cntlFoucus As Control = Nothing             'フォーカス設定コントロール
        ' strDenNo stays empty under the manual numbering method, so the slip number field is
        ' cleared for typing.
        Dim strDenNo As String = ""                    '採番伝票№
        ' blnSuccess becomes True only after every step completes. Any early exit or exception
        ' leaves it False, which triggers the error mode in the Finally block.
        Dim blnSuccess As Boolean = False

        Try
            ' HensuuClear_On_DataInput runs here, but m_PrdOld is not initialized yet because it
            ' is the source slip for the copy.
            Me.Enabled = False

            '----- 入力用変数をクリア -----
            Call HensuuClear_On_DataInput()

            '----- 伝票Noセット -----
            With m_Saiban
                If FK01_GetSaiban(False, "A", m_KjnDate.DefaultDenYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, strMsg, .MIN_NO, .MAX_NO) <> 0 Then
                    Exit Sub
                End If
            End With
            '----- 伝票№,受注№,完成品コード,品名を設定 -----
            If m_Saiban.SAIBANHOU <> genmSaibanHou.Nyuryoku Then
                strDenNo = m_Saiban.DEN_NO
            End If
            txtDenNo.Text = strDenNo
            txtDenNo.Modified = False
            OrderNoBox.Text = ""
            OrderNoBox.Modified = False
            Call SetNumericLabelText(lblJLineNo, "")

            ' The finished product code and name are carried over from the old slip, while the
            ' order number and line number are cleared.
            txtKanseihinCd.Text = m_PrdOld.KANSEIHIN_CD
            txtKanseihinCd.Modified = False
            lblKanseihinNm.Text = m_PrdOld.KANSEIHIN_NM1 & " " & m_PrdOld.KANSEIHIN_KIKAKU

            '----- モードを"新規1"に設定 -----
            Call SubChangeMode(MyMode.AddKeyInput)

            '----- 伝票構造体のコピー -----
            If _productionRecord.CopyHdStruct(m_PrdOld, m_PrdNew, strMsg) <> 0 Then
                strMsg = "生産データ構造体のコピーに失敗しました。" & vbCrLf & strMsg
                Exit Sub
            End If


            '----- INSERT時は０セット -----
            With m_PrdNew       'キー情報
                .DATA_NO = 0        '伝票行NO
                .DEN_NO = 0         '伝票№
                .JDATA_NO = 0       '受注データNO
                .JYU_NO = ""        '受注№
                .JMEI_SEQ = 0       '受発注明細SEQNO
                .JLINE_NO = 0       '行NO
                .LOT_RENBAN = 0     'ロット連番
                .LOT_NO = ""        'ＬＯＴ№
                .SELL_BY_YMD = ""   '賞味期限
                .CHECK_FL = 0       'チェックマーク区分
                .DENH_FL = 0        '転送フラグ
                .TRK_YMD = ""       '登録日付
                .MNT_YMD = ""       'メンテ日付
                .CHG_YMD = ""       '変更日付
                .INPMAN = ""        '入力者
                .CNTER = -1
                .CNTER_Jyu = -1
                .LotUriCnt = 0
                .LotNskCnt = 0
                .LotPrdCnt = 0
            End With
            ' m_Target also loses its data and order keys, and takes the copied product's
            ' KNG_HSU_FL.
            With m_Target
                .JDATA_NO = 0       '受注データNO
                .JMEI_SEQ = 0       '受発注明細SEQNO
                .DATA_NO = 0        'データNO
                .KNG_HSU_FL = m_PrdNew.KANSEIHIN_KNG_HSU_FL

            End With
            '----- 基準日付を再設定 -----
            With m_PrdNew
                ' The reference dates are recomputed from the copied scheduled date and start
                ' date.
                Call ResetKjnDate(.YOTEI_YMD, .START_YMD, False)
            End With

            '----- 明細リストのクリア -----
            If ClearBdList_ForCopyAdd(strMsg) <> 0 Then
                Exit Sub
            End If

            '----- 旧伝票構造体の初期化 -----
            m_PrdOld.Initialize()
            If SetHd_FromStruct(m_PrdNew, strMsg) <> 0 Then
                Exit Sub
            End If

            '--- 伝区リストのセット ---
            If FK07_SetDenkuLst("A", m_Denku, cboEditor_Denku, strMsg, _
                                1, "(C06.DENKU_CD IN ('A11', 'A90', 'A91'))", False _
                                ) < 0 Then Exit Sub
            '----- 初期伝区のインデックスを取得 -----
            m_nInitDenkuIdx = FK07_GetDenkuIdx(m_Denku, "A11")

            '----- SPREAD設定と明細構造体への値の取り込み -----
            If SetSpdFromList(m_PrdNew.Bd, strMsg) <> 0 Then
                Exit Sub
            End If

            '----- 合計欄更新 -----
            Call RefreshTotal(-1)

            '----- モードを"新規2"に設定 -----
            Call SubChangeMode(MyMode.AddDetailInput)
            blnSuccess = True

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True

            If blnSuccess = False Then
                ' After any failure the screen is put in InitErr mode. A second message then tells
                ' the user to close the screen and reopen it from the menu.
                Call SubChangeMode(MyMode.InitErr)
            End If

            Try
                If cntlFoucus IsNot Nothing AndAlso cntlFoucus.Enabled Then
                    cntlFoucus.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, HeaderPanel, True, True, True)
                End If
                cntlFoucus = Nothing

            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnSuccess = False Then
                Call MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf & _
                                     "メニューから再度この画面を呼び出して下さい。", _
                                    C_GAMEN_NAME, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '=========================================================================================
    '   Sub     : SetQuickEditDetailMode
    '   Purpose : クイック編集時の修正/削除(明細入力)モードへの移行処理
    '=========================================================================================
    Private Sub SetQuickEditDetailMode(ByVal PI_DataNo As Integer, ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""   'メッセージ編集
        Dim cntlFoucus As Control = Nothing  'フォーカス設定コントロール


        Try
            ' The quick path skips the key screen: it passes through key-input mode and then loads
            ' the slip by data number.
            Me.Enabled = False

            '----- 入力用変数をクリア -----
            Call HensuuClear_On_DataInput()
            m_PrdOld.Initialize()

            '----- モードを設定 -----
            If PI_Mode = MyMode.EditDetailInput Then
                ' Edit requests go through edit-key mode and all other requests through delete-key
                ' mode before the final mode is set at the end.
                Call SubChangeMode(MyMode.EditKeyInput)
            Else
                Call SubChangeMode(MyMode.DeleteKeyInput)
            End If

            ' The slip is identified by PI_DataNo in m_Target, not by a number typed into the slip
            ' number field.
            m_Target.DATA_NO = PI_DataNo

            '----- 権限に応じて編集・更新を制限 -----
            Select Case PI_Mode
                ' Without edit permission, quick edit also turns off database update (DbKousin),
                ' unlike the regular edit path, which leaves that flag untouched.
                Case MyMode.EditDetailInput
                    If Not m_Kengen.Edit Then
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False     '行追加
                            .RowDel = False     '行削除
                            .RowMov = False     '行移動
                            .DbKousin = False
                        End With
                    End If

                ' Any mode other than edit is treated as delete. All editing is blocked, and
                ' updating is allowed only if the user has delete permission.
                Case Else
                    With m_GamenKyoka
                        .EditValue = False
                        .RowAdd = False     '行追加
                        .RowDel = False     '行削除
                        .RowMov = False     '行移動
                        .DbKousin = m_Kengen.Delete
                    End With
            End Select

            '----- 入力状況の確認／伝票構造体への値コピー／リスト取得  ----- 
            If ErrCheck_Edit_1(cntlFoucus, strMsg, True) <> 0 Then
                Exit Sub
            End If

            '----- 伝票構造体の値をヘッダーに表示 -----
            If SetHd_FromStruct(m_PrdNew, strMsg) <> 0 Then
                Exit Sub
            End If

            '--- 伝区リストのセット ---
            If FK07_SetDenkuLst("A", m_Denku, cboEditor_Denku, strMsg, _
                                1, "(C06.DENKU_CD IN ('A11', 'A90', 'A91'))", False _
                                ) < 0 Then Exit Sub
            '----- 初期伝区のインデックスを取得 -----
            m_nInitDenkuIdx = FK07_GetDenkuIdx(m_Denku, "A11")

            '----- SPREAD設定と明細構造体への値の取り込み -----
            If SetSpdFromList(m_PrdNew.Bd, strMsg) <> 0 Then
                Exit Sub
            End If

            '----- 合計欄更新 -----
            Call RefreshTotal(-1)

            ' As in the regular edit path, the stored unit price and amount are shown after the
            ' totals, with Modified reset.
            txtTanka.Value = m_PrdNew.TANKA
            txtTanka.Modified = False
            Call SetNumericLabelText(KinLabel, m_PrdNew.KIN)


            '----- モードを設定 -----
            Call SubChangeMode(PI_Mode)

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            ' Me.Show is called here after re-enabling, before focusing. The other detail routines
            ' do not call it.
            Me.Show()
            Try
                '----- フォーカス設定 -----
                If cntlFoucus IsNot Nothing AndAlso cntlFoucus.Enabled Then
                    cntlFoucus.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, HeaderPanel, True, True, True)
                End If
                cntlFoucus = Nothing

            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
End Class
