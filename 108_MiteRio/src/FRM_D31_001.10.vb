' Controls which parts of the purchase-slip entry form can be used at each processing step.
' SubChangeMode is the central switch. For a given mode it shows or hides the key, header and body
' groups, sets the read-only and enabled flags on the slip-number, order-number and supplier
' fields, and derives the F5-F11 button states from the user's rights. It then updates the mode,
' slip-type and slip-info labels, clears the two journal-data flags and stores the mode in m_Mode.
' Bulk disabling goes through SetChildCtrlEnabled, which recurses into nested containers and hands
' pnlGenkakeFl to ChangeEnabled_Panel so that panel's colour follows its state. ChangeMenuEnabled
' separately decides whether the row insert, move-up and move-down context menu items apply to a
' grid row, after moving the cell editor to the matching record block.
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports System.Data.SqlTypes

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "定数定義"
    ' ===================================================================================================
    '　定数宣言
    ' ===================================================================================================

#End Region

#Region "変数定義"
    ' ===================================================================================================
    '　変数宣言
    ' ===================================================================================================
    '
    '   SPREAD定義用構造体変数
    '

    ' 処理モードグループ
    ' ユーザー権限用構造体
    ' 画面項目編集可否グループ
    ' 処理対象用構造体
    ' 仕入伝票用構造体
    ' 仕入先用構造体
    ' 採番情報格納用構造体

    ' 仕訳データが修正されていればTrue
    ' 仕訳データが一時退避されていればTrue
#End Region

#Region "コントロール定義"
#End Region

#Region "関数定義(Private)"
    ' ===================================================================================================
    '　関数定義
    ' ===================================================================================================
    ''' <summary>
    ''' ヘッダ項目入力時の行挿入コンテキストメニュー使用可否設定処理
    ''' </summary>
    ''' <param name="PI_Row">入力項目Row位置</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常,-255:エラー</returns>
    ''' <remarks>行挿入コンテキストメニューを表示する場所を制御する</remarks>
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Holds the first grid row of the record block that contains the current cell; each record
        ' spans DanSuu rows.
        Dim iNowDan As Integer
        ' Holds the first grid row of the record block that contains the row the menu is being
        ' opened for.
        Dim iYoteiDan As Integer


        Try

            '   初期化
            PO_ErrMsg = ""

            '   Entryコントロール外にデータの段情報を移動する(データ消失の回避)
            iNowDan = m_curRow - m_curRow Mod m_SpdInfo.DanSuu
            ' Subtracting Mod DanSuu rounds a row down to the start of its block. With DanSuu 2,
            ' an m_curRow of 5 gives 4 and a PI_Row of 8 gives 8.
            iYoteiDan = PI_Row - PI_Row Mod m_SpdInfo.DanSuu

            ' The editor is closed before it is reopened, so the move happens from a closed state.
            HideEditor(True)
            ' Reopening at m_curRow plus the block difference keeps the same offset inside the
            ' record. In the example above the editor reopens on row 5 + (8 - 4) = 9, in column
            ' m_curCol.
            ShowEditor(m_curRow + (iYoteiDan - iNowDan), m_curCol, True, False)

            ' rowMax is the last row index a menu item may act on. With 10 rows, DanSuu 2 and row
            ' adding allowed, it becomes 9 - 2 = 7, which leaves out the trailing empty entry
            ' block on rows 8-9.
            Dim rowMax As Integer = spd1_Main.RowCount - 1

            ' 行追加を許可する場合、追加用空き行を含まない
            If m_GamenKyoka.RowAdd Then
                rowMax = rowMax - m_SpdInfo.DanSuu
            End If

            ' 行追加可の場合、最終行で[△ 上]の[Enable]の設定をおこなう(2008.09.26)
            If m_GamenKyoka.EditValue AndAlso m_GamenKyoka.RowAdd AndAlso PI_Row <= rowMax Then
                '   行追加
                mnuRowIns.Enabled = True
            Else
                ' 入力行(追加行)では使用不能
                mnuRowIns.Enabled = False
            End If

            ' Moving up needs PI_Row >= DanSuu, so the row must not be in the first block. With
            ' DanSuu 2, rows 0-1 are refused and rows 2-7 are allowed in the example.
            If m_GamenKyoka.EditValue AndAlso m_GamenKyoka.RowMov AndAlso PI_Row > m_SpdInfo.DanSuu - 1 AndAlso PI_Row <= rowMax Then
                '   上行へ移動
                mnuRowUp.Enabled = True
            Else
                ' 先頭行、入力行(追加行)では使用不能
                mnuRowUp.Enabled = False
            End If

            ' Moving down needs a whole block below within rowMax. With rowMax 7 and DanSuu 2 the
            ' limit is 5, so rows 6-7, the last data block, are refused.
            If m_GamenKyoka.EditValue AndAlso m_GamenKyoka.RowMov AndAlso PI_Row >= 0 AndAlso PI_Row <= rowMax - m_SpdInfo.DanSuu Then
                '   下行へ移動
                mnuRowDown.Enabled = True
            Else
                ' 最終行、入力行(追加行)では使用不能
                mnuRowDown.Enabled = False
            End If

            ' Returning 0 tells the caller the three menu items were set. On any exception the
            ' Catch returns -255 instead and fills PO_ErrMsg with the exception text, the
            ' declaring type and the method name from the current stack frame.
            Return 0

        Catch exh As Exception

            ' 例外が発生した時の処理

            '   モジュール名、関数名、メッセージからエラー内容を編集
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            '   エラーメッセージ書込み
            PO_ErrMsg = exh.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                      & sf.GetMethod.Name

            '   異常終了
            Return -255

        End Try

    End Function

    ''' <summary>
    ''' 処理モードによる入力制御を行います。
    ''' </summary>
    ''' <param name="PI_Mode">処理モード</param>
    ''' <remarks>各コントロールの使用可否と必須項目を設定します。</remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Collects error text from this method or from HideControls_On_GaikokuFl. Whatever is
        ' non-empty when the Finally block runs is shown in a message box, so an empty string
        ' means no message.
        Dim Msg As String = ""          ' エラー文言
        Dim Ret As Integer              ' 関数戻り値

        Try

            ' Each branch sets group visibility, field editability and the F5-F11 buttons for one
            ' mode. The label, slip-info, flag and m_Mode updates after this Select run for every
            ' mode that does not exit early.
            Select Case PI_Mode

                ' After a failed start-up the body, header and key groups are all hidden and
                ' disabled, and every button from F5 to F11 is out of use.
                Case MyMode.InitErr
                    ' 初期処理異常
                    FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", False) ' 仕入先債務情報メニュー選択不可

                    ' ヘッダキー
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    ' 処理件数グループ
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With

                    ' 処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '-------------------------------------------------- F5:使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '-------------------------------------------------- F6:使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) '-------------------------------------------------- F7:使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) '-------------------------------------------------- F8:使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) '-------------------------------------------------- F9:使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '------------------------------------------------ F10:使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) '------------------------------------------------ F11:使用不能

                ' In the first step of a new slip only the key group is shown; the header and body
                ' groups stay hidden until the registration step.
                Case MyMode.Add_1
                    ' 新規処理時（処理件数グループ入力可）

                    ' 仕入先債務情報メニュー選択不可
                    FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", False)

                    ' ヘッダキー
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    ' 処理件数グループ
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' Re-enabling pnlKey's children undoes the bulk disable that the registration
                    ' and quick modes apply through the same helper with False.
                    SetChildCtrlEnabled(pnlKey, True)

                    ' 採番済伝票の入力番号、伝票番号を入力可とする
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        lblDenNo_Title.Text = "伝票No"
                        txtDenNo.ReadOnly = False
                    Else
                        lblDenNo_Title.Text = "仮伝票No"
                        txtDenNo.ReadOnly = True
                    End If

                    ' 発注伝票時
                    If FK01.gunySIR_HISSU_HTUNO = FKDef.genmKyokaKbn.Ari Then
                        '   2008/9/26 START
                        '   発注伝票：発注伝票否 '   発注Noを必須とする
                        txtHtuNo.ReadOnly = False
                        txtJyuNo.ReadOnly = True
                        txtSirskCd.ReadOnly = True
                        '   2008/9/26 END

                        '   入力不可：一般伝票-発注伝票
                    Else
                        '   一般伝票時
                        '   発注Noが入力されている場合、発注Noは入力不可とする
                        If Trim(txtJyuNo.Text) <> "" And Trim(txtHtuNo.Text) = "" Then
                            txtHtuNo.ReadOnly = True
                        Else
                            txtHtuNo.ReadOnly = False
                        End If

                        ' 受注Noが入力されている場合、受注Noは入力不可とする
                        If Trim(txtHtuNo.Text) <> "" Then
                            txtJyuNo.ReadOnly = True
                        Else
                            txtJyuNo.ReadOnly = False
                        End If

                        ' 発注Noが入力されている場合、仕入先コードは入力不可とする
                        If Trim(txtHtuNo.Text) <> "" Then
                            txtSirskCd.ReadOnly = True
                        Else
                            txtSirskCd.ReadOnly = False
                        End If

                    End If

                    ' 仕入先名称１-２を入力可とする
                    txtSirskNm1.ReadOnly = False
                    txtSirskNm2.ReadOnly = False
                    cboTaxProcFl.ReadOnly = False

                    ' The header group height is restored only when a non-zero height has been
                    ' stored in m_grpHdHeight.
                    If m_grpHdHeight <> 0 Then
                        Me.grpHd.Height = m_grpHdHeight
                    End If

                    ' 処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '-------------------------------------------------- F5:使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '-------------------------------------------------- F6:使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse) '---------------------------------------------------- F7:使用可能
                    ' CInt of a Boolean gives -1 for True, so multiplying by -1 turns a held right
                    ' into state value 1 and a missing one into 0. Here F8 depends on the Edit or
                    ' Syokai right.
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1, SyoriBtnState)) '　　 F8:入力(修正)権限OKなら使用可能
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(m_Kengen.Delete) * -1, SyoriBtnState))     '---------------- F9:削除権限OKなら使用可能
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '------------------------------------------------ F10:使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) '------------------------------------------------ F11:使用不能

                ' Edit and delete share their first step. Only the slip number is typed; the rest
                ' of the slip comes from the stored record.
                Case MyMode.Edit_1, MyMode.Delete_1
                    ' 修正・削除処理時（処理件数グループ入力可）

                    ' 仕入先債務情報メニュー選択不可
                    FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", False)

                    ' ヘッダキー
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    ' 処理件数グループ
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' This is the same bulk re-enable of pnlKey's children as for a new slip.
                    SetChildCtrlEnabled(pnlKey, True)

                    ' 伝票番号のみ入力可とする
                    lblDenNo_Title.Text = "伝票No"
                    txtDenNo.ReadOnly = False
                    ' 伝票番号のみ入力可とする(2008.09.29)
                    txtHtuNo.ReadOnly = True
                    txtJyuNo.ReadOnly = True
                    txtSirskCd.ReadOnly = True
                    ' 仕入先名称１-２は新規伝票時に入力した際の保持とするためリードオンリー
                    txtSirskNm1.ReadOnly = True
                    txtSirskNm2.ReadOnly = True
                    cboTaxProcFl.ReadOnly = True

                    If m_grpHdHeight <> 0 Then
                        Me.grpHd.Height = m_grpHdHeight
                    End If

                    ' 処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '-------------------------------------------------- F5:使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '-------------------------------------------------- F6:使用不能
                    ' F7 depends on the Add right, mapped to 1 or 0 as above.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(CInt(m_Kengen.Add) * -1, SyoriBtnState)) '------ F7:追加権限OKなら使用可能
                    ' The button for the chosen mode is always in use. The other one depends on
                    ' the Delete right (edit) or on the Edit or Syokai right (delete).
                    If (PI_Mode = MyMode.Edit_1) Then
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse) '-------------- F8:使用可能
                        SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(m_Kengen.Delete) * -1, SyoriBtnState)) '---- F9:削除権限OKなら使用可能
                    Else                                                                    ' Delete_1
                        SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1, SyoriBtnState)) '　　 F8
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse) '--------------- F9:使用可能
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '------------------------------------------------ F10:使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) '------------------------------------------------ F11:使用不能

                ' The registration step shows the header and body groups and keeps the key group
                ' visible but locked.
                Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2
                    ' 登録処理（「新規」、「修正」、「削除」）

                    ' 仕入先債務情報メニュー選択
                    FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", True)

                    ' 処理件数グループ
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' The bulk disable comes first. The slip number and supplier code are
                    ' re-enabled after it, so this call must stay ahead of those blocks or it
                    ' would switch them off again.
                    SetChildCtrlEnabled(pnlKey, False)

                    ' 伝票番号
                    If (PI_Mode = MyMode.Add_2 And m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku) Then
                        ' 採番済伝票の場合　→入力可
                        With txtDenNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    ' 仕入先コード
                    With txtSirskCd
                        .Enabled = True
                        .ReadOnly = True
                    End With

                    ' Supplier names become editable for add and edit. In delete they keep the
                    ' state the bulk disable left them in.
                    If PI_Mode <> MyMode.Delete_2 Then
                        '   ＜「新規」、「修正」の場合＞
                        With txtSirskNm1
                            .Enabled = True
                            .ReadOnly = False
                        End With

                        With txtSirskNm2
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    ' ヘッダキー
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With

                    ShrinkHeaderPanel("")

                    lblFilePath.TabStop = False

                    ' 外貨対応-External currency processing --start
                    Ret = HideControls_On_GaikokuFl(m_Sirsk.GAIKOKU_FL, Msg)
                    If Ret <> 0 Then
                        Exit Sub
                    End If
                    ' 外貨対応-External currency processing --end

                    If m_Target.TAX_PROC_FL = 0 Then
                        '   ＜非課税モードの場合＞
                        With radGenkakeFl_Cash
                            .Enabled = False
                            .Visible = False
                        End With
                    Else
                        '   ＜課税モードの場合＞
                        With radGenkakeFl_Cash
                            .Enabled = True
                            .Visible = True
                        End With
                    End If

                    ' 行入力位置
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    ' 消費税額
                    If PI_Mode <> MyMode.Add_2 And m_SirOld.DEN_NO = 999999999 Then

                        '消費税額列に列名を表示する
                        With m_SpdInfo.Fld(23)
                            spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "消費税額"
                        End With
                        lblInpKinSum_Title.Visible = False
                        lblInpKinSum.Visible = False
                        lblZeiSum_Title.Visible = False
                        txtZeiSum.Visible = False
                    Else

                        '仕入金額列に列名を表示する
                        With m_SpdInfo.Fld(23)
                            spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "仕入金額"
                        End With
                        lblInpKinSum_Title.Visible = True
                        lblInpKinSum.Visible = True
                    End If

                    ' ヘッダキー入力可は現金のみ
                    If Not m_GamenKyoka.EditValue _
                        OrElse (PI_Mode <> MyMode.Add_2 And m_SirOld.DEN_NO = 999999999) Then

                        SetChildCtrlEnabled(pnlHd, False)

                        ChangeEnabled_Panel(pnlGenkakeFl, False)

                        txtZeiSum.Enabled = False
                    End If

                    ' F5 is out of use when editing. For add and delete it follows the DbKousin
                    ' permission, mapped to 1 or 0 as above.
                    If PI_Mode = MyMode.Edit_2 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, CType(CInt(m_GamenKyoka.DbKousin) * -1, SyoriBtnState)) '------------------ F5:処理権限を確認後使用を決定する
                    End If
                    ' F6 and F11 can be used in all three registration modes.
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)   '------------------------------------------------ F6:使用可能
                    ' F7-F9 convert the mode comparison without the sign flip, so the matching
                    ' button gets state value -1 and the other two get 0.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(CInt(PI_Mode = MyMode.Add_2), SyoriBtnState))   '------------------ F7:処理モードにより使用を決定する
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(PI_Mode = MyMode.Edit_2), SyoriBtnState))   '------------------ F8:処理モードにより使用を決定する
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(PI_Mode = MyMode.Delete_2), SyoriBtnState))  '------------------ F9:処理モードにより使用を決定する
                    '  Add start 2015/03/03 修正のみ追加対応
                    '   ＜「修正」の場合＞
                    If PI_Mode = MyMode.Edit_2 Then
                        If m_SirOld.DEN_NO <> 999999999 Then
                            If FK01.gunySIR_HISSU_HTUNO <> FKDef.genmKyokaKbn.Ari Then
                                '   発注伝票でない場合
                                If m_Kengen.Add Then
                                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse) '------------------------------------------------ F10:使用可能
                                Else
                                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '------------------------------------------------ F10:使用不能
                                End If
                            Else
                                SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '------------------------------------------------ F10:使用不能
                            End If
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '------------------------------------------------ F10:使用不能
                        End If
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '------------------------------------------------ F10:使用不能
                    End If
                    '  Add end   2015/03/03 修正のみ追加対応
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse) '------------------------------------------------ F11:使用可能

                    ' Add ↓ 2015/03/11 売上税処理不具合対応
                Case MyMode.QuickEditWithAutoUnload, MyMode.QuickDeleteWithAutoUnload
                    ' 簡易修正(自動登録解除付き)、簡易削除(自動登録解除付き)

                    ' 仕入先債務情報メニュー選択
                    FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", True)

                    ' 処理件数グループ
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, False)

                    ' 仕入先コード
                    With txtSirskCd
                        .Enabled = True
                        .ReadOnly = True
                    End With

                    If PI_Mode <> MyMode.QuickDeleteWithAutoUnload Then
                        '   ＜「簡易修正」の場合＞
                        With txtSirskNm1
                            .Enabled = True
                            .ReadOnly = False
                        End With

                        With txtSirskNm2
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    ' ヘッダキー
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With

                    ShrinkHeaderPanel("")

                    lblFilePath.TabStop = False

                    ' 外貨対応-External currency processing --start
                    Ret = HideControls_On_GaikokuFl(m_Sirsk.GAIKOKU_FL, Msg)
                    If Ret <> 0 Then
                        Exit Sub
                    End If
                    ' 外貨対応-External currency processing --end

                    If m_Target.TAX_PROC_FL = 0 Then
                        '   ＜非課税モードの場合＞
                        With radGenkakeFl_Cash
                            .Enabled = False
                            .Visible = False
                        End With
                    Else
                        '   ＜課税モードの場合＞
                        With radGenkakeFl_Cash
                            .Enabled = True
                            .Visible = True
                        End With
                    End If

                    ' 行入力位置
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    ' 消費税額
                    If PI_Mode <> MyMode.Add_2 And m_SirOld.DEN_NO = 999999999 Then

                        '消費税額列に列名を表示する
                        With m_SpdInfo.Fld(23)
                            spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "消費税額"
                        End With
                        lblInpKinSum_Title.Visible = False
                        lblInpKinSum.Visible = False
                        lblZeiSum_Title.Visible = False
                        txtZeiSum.Visible = False
                    Else

                        '仕入金額列に列名を表示する
                        With m_SpdInfo.Fld(23)
                            spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "仕入金額"
                        End With
                        lblInpKinSum_Title.Visible = True
                        lblInpKinSum.Visible = True
                    End If

                    ' ヘッダキー入力可は現金のみ
                    If Not m_GamenKyoka.EditValue _
                        OrElse (m_SirOld.DEN_NO = 999999999) Then

                        SetChildCtrlEnabled(pnlHd, False)

                        ChangeEnabled_Panel(pnlGenkakeFl, False)

                        txtZeiSum.Enabled = False
                    End If

                    If PI_Mode = MyMode.QuickEditWithAutoUnload Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, CType(CInt(m_GamenKyoka.DbKousin) * -1, SyoriBtnState)) '------------------ F5:処理権限を確認後使用を決定する
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(PI_Mode = MyMode.QuickEditWithAutoUnload), SyoriBtnState))   '------------------ F8:処理モードにより使用を決定する
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(PI_Mode = MyMode.QuickDeleteWithAutoUnload), SyoriBtnState))  '------------------ F9:処理モードにより使用を決定する
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    ' Add ↑ 2015/03/11 売上税処理不具合対応

                Case Else
                    ' 上記のパラメータ以外の場合

                    Msg = "入力パラメータが不正です。" & vbCrLf & _
                            "PI_Mode = " & CStr(PI_Mode) & _
                            "  " & "SubChangeModeプロシージャ"

            End Select

            ' 処理モードの表示
            With lblMode
                ' The quick modes share the edit and delete captions and colours with the ordinary
                ' modes.
                Select Case PI_Mode

                    Case MyMode.Add_1, MyMode.Add_2
                        .Text = "新規伝票"
                        .BackColor = gcolorModeNew

                    Case MyMode.Edit_1, MyMode.Edit_2, MyMode.QuickEditWithAutoUnload                                       ' Add 2015/03/11 売上税処理不具合対応 簡易修正(自動登録解除付き)追加 簡易修正は自動登録解除で登録までの処理の為登録モードと同じ扱い
                        .Text = "伝票修正"
                        .BackColor = gcolorModeEdt

                    Case MyMode.Delete_1, MyMode.Delete_2, MyMode.QuickDeleteWithAutoUnload                                 ' Add 2015/03/11 売上税処理不具合対応 簡易削除(自動登録解除付き)追加 簡易削除は自動登録解除で登録までの処理の為登録モードと同じ扱い
                        .Text = "伝票削除"
                        .BackColor = gcolorModeDel

                    Case Else
                        .Text = ""
                        .BackColor = Color.Transparent

                End Select
            End With

            ' 伝票種類表示
            Select Case PI_Mode
                ' Only existing-slip modes look at IMPORT_FL. A value of 0 leaves the slip-type
                ' label blank; any other value marks the slip as imported.
                Case MyMode.Edit_2, MyMode.Delete_2, MyMode.QuickEditWithAutoUnload, MyMode.QuickDeleteWithAutoUnload
                    If m_SirOld.IMPORT_FL = 0 Then
                        '   手入力伝票の場合
                        lblDenpyoSyu.Text = ""
                    Else
                        '   インポート伝票の場合
                        lblDenpyoSyu.Text = "インポート"
                    End If

                Case Else
                    ' 新規伝票の場合
                    lblDenpyoSyu.Text = ""

            End Select

            ' 伝票情報表示
            Select Case PI_Mode
                ' Existing slips show their last change timestamp and input operator on two lines,
                ' and new slips clear the text. The journal flags and m_Mode below are set only
                ' when no early exit or exception occurred.
                Case MyMode.Edit_2, MyMode.Delete_2, MyMode.QuickEditWithAutoUnload, MyMode.QuickDeleteWithAutoUnload
                    '   既存伝票の場合
                    lblDenpyoInfo.Text = "更新日時：" & m_SirOld.CHG_YMD & vbCrLf & _
                                        "入力担当者：" & m_SirOld.INPMAN_RM

                Case Else
                    ' 新規伝票の場合
                    lblDenpyoInfo.Text = ""

            End Select

            '   仕訳データ未修正
            m_WRFileChangeFl = False

            ' 仕訳データ未退避
            m_WRFileClearFl = False

            ' 現在の処理モードの取得
            m_Mode = PI_Mode

        Catch ex As Exception

            ' GetFrame(0) of a fresh stack trace is this method's own frame, so the message names
            ' the form type and SubChangeMode.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            Msg = ex.Message & vbCrLf & _
                  vbCrLf & _
                  sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod.Name

        Finally

            ' The box uses the screen name as its caption. It appears for error text from any
            ' source, including Case Else and the foreign-currency step.
            If Msg <> "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 指定したコントロール内の子コントロールのEnabledを
    ''' 一括で設定します
    ''' </summary>
    ''' <param name="PI_Container">対象コントロールの親コントロール</param>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        ' Matching is by runtime class name through TypeName. Only the listed custom input
        ' controls, check and radio controls, plain Buttons, Panels and GroupBoxes are touched;
        ' labels and any other type keep their state.
        For Each ctrl As Control In PI_Container.Controls
            Select Case TypeName(ctrl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox"
                    ctrl.Enabled = PI_ChildEnabled
                Case "Ctl_ColorCheck", "Ctl_ColorRadio"
                    ctrl.Enabled = PI_ChildEnabled
                Case "Button"
                    ctrl.Enabled = PI_ChildEnabled
                ' Containers are not disabled themselves; the walk recurses into them instead. The
                ' exception is pnlGenkakeFl, matched by name and switched as a whole through
                ' ChangeEnabled_Panel so its background changes too.
                Case "Panel", "GroupBox"
                    If ctrl.Name = pnlGenkakeFl.Name Then
                        ChangeEnabled_Panel(CType(ctrl, Panel), PI_ChildEnabled)
                    Else
                        ' A container with no children is skipped, which also ends the recursion.
                        If ctrl.HasChildren Then
                            SetChildCtrlEnabled(ctrl, PI_ChildEnabled)
                        End If
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' 指定したパネルのEnabledをセットする
    ''' </summary>
    ''' <param name="PI_Panel">対象パネル</param>
    ''' <param name="PI_Enabled">Enabledした値</param>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, ByVal PI_Enabled As Boolean)
        ' Enabling resets the background to transparent, and disabling paints it with
        ' CtlDef.lockedBackColor. A panel switched through here therefore always shows a colour
        ' that matches its Enabled state.
        With PI_Panel
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

#End Region
End Class
