' Configures this form's spreadsheet, menus and input panels, and moves the screen between its
' processing modes. SpdInitialize lays out columns from m_SpdInfo. HideControls_On_GaikokuFl shows
' or hides overseas panels, then sizes grpHd and saves that height in m_grpHdHeight, which
' SubChangeMode restores in its _1 modes. ChangeMenuEnabled moves the cell editor and enables row
' menu items from m_GamenKyoka flags, the row position and the block height DanSuu. The functions
' return 0 on success or -255 with the error text in PO_ErrMsg; SubChangeMode shows its own errors
' and records the new mode in m_Mode.
Option Explicit On

Imports GrapeCity.Win
Imports FarPoint.Win.Spread

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region " 定数定義 "

#End Region

#Region " 変数定義 "

#End Region

#Region " コントロール "
#End Region

#Region "初期化処理"
    '=========================================================================================
    '   機能    : スプレッドの初期化
    '   返り値  : 正常終了:0  異常終了:-255
    '   機能説明: 
    '   備考    :
    '=========================================================================================
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Starts as the failure code so that any exception in the Try returns -255; it becomes 0
        ' only after every step has run.
        Dim intRet As Integer = -255

        Try
            ' Cleared first so a caller that gets 0 back also sees an empty message.
            PO_ErrMsg = ""

            '1枚ページスタイル
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'スプレッドの設定
            spd1.Dock = DockStyle.Fill

            SpdComm.SetFocusIndicator(spd1)     '共通のセルフォーカス色の設定
            SpdComm.ChangeInputmap(spd1)            'スプレッド内で正常にTABキー<SHIFT + TAB>キーで移動できるよう「入力マップ」を変更する


            spd1.SelectionBlockOptions = 0      'ブロック選択を無効（セルの複数選択を禁止する）

            With spd1_Main
                ' R1C1 style with single-cell selection, together with SelectionBlockOptions = 0
                ' on the control, keeps selection to one cell at a time.
                .ReferenceStyle = Model.ReferenceStyle.R1C1
                .SelectionPolicy = Model.SelectionPolicy.Single
                .SelectionUnit = Model.SelectionUnit.Cell
                .OperationMode = OperationMode.Normal      '行追加・削除可

                ' Index -1 addresses every row header column, row and column header row, so users
                ' cannot resize any of them.
                .RowHeader.Columns(-1).Resizable = False            '行「Resizable」無効
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                '列数を設定する
                .ColumnCount = m_SpdInfo.ColCnt_All

                '上記で表示設定された列をまずは非表示にする
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                'スプレッド上の列で画面表示対象となっているもののフラグをtrueにしておく
                Dim DispFlg(m_SpdInfo.ColCnt_Dsp - 1) As Boolean
                ' DispFlg covers only display columns 0 to ColCnt_Dsp - 1; columns from ColCnt_Dsp
                ' up to ColCnt_All - 1 were already hidden above.
                Dim intCol As Integer
                For intCol = 0 To DispFlg.Length - 1
                    DispFlg(intCol) = False
                Next

                ' Each of the 33 field entries (0 to 32) that is marked for display flags ColSpan
                ' columns starting at Retu; for example Retu = 4 and ColSpan = 2 flags columns 4
                ' and 5. A span past ColCnt_Dsp - 1 raises an index error, which the Catch turns
                ' into -255.
                For i As Integer = 0 To 32     'i = 制御区分
                    With m_SpdInfo.Fld(i)
                        If .IsDisp = True Then      '表示対象の場合
                            For intCol = .Retu To .Retu + .ColSpan - 1
                                DispFlg(intCol) = True
                            Next intCol
                        End If
                    End With
                Next i

                '列の表示設定
                For intCol = 0 To DispFlg.Length - 1
                    ' Only hides columns; columns that a displayed field covers keep their visible
                    ' state.
                    If DispFlg(intCol) = False Then Me.spd1_Main.Columns(intCol).Visible = False
                Next intCol
            End With

            ' Reached only when every step above has completed without an exception.
            intRet = 0
        Catch ex As system.Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)                       'スタックトレースオブジェクトの作成
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
        Return intRet
    End Function

    ''=========================================================================================
    ''   機能    : 電区一覧の表示/非表示調整
    ''   返り値  : なし
    ''   機能説明: 
    ''   備考    :
    ''=========================================================================================
    Private Sub ChangeVisible_cboDenkuList(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl)

        ' Item i of the combo belongs to entry i of m_Denku, so the combo needs at least as many
        ' items as m_Denku. Entries marked None are always shown; others are shown only when
        ' they match the given flag.
        For i As Integer = 0 To m_Denku.Length - 1
            Select Case m_Denku(i).GENKAKE_FL
                ' An entry shows when its flag is None or equals the argument; if the argument is
                ' None itself, only the None entries stay visible.
                Case FKDef.genmGenKakeFl.None, PI_GenkakeFl
                    cboEditor_Denku.Items(i).Visible = True
                Case Else
                    cboEditor_Denku.Items(i).Visible = False
            End Select
        Next

    End Sub

    '=========================================================================================
    '   機能    : 海外関連コントロールの表示/非表示調整
    '   返り値  : 正常終了:0  異常終了:-255 + エラーメッセージ
    '   機能説明: 画面表示時初期化 
    '   備考    :
    '=========================================================================================
    Private Function HideControls_On_GaikokuFl(ByVal PI_GaikokuFl As FKDef.genmGaikokuFl, ByRef PO_ErrMsg As String) As Integer
        ' Same return pattern as SpdInitialize: -255 unless the Try completes.
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""


            ' A single flag drives the panels, the spreadsheet column and the IME modes below, so
            ' all of them switch together.
            Dim Visible01 As Boolean = (PI_GaikokuFl = FKDef.genmGaikokuFl.Soto)

            ' Only direct child Panels of pnlHd with Tag "海外" are switched; panels nested more
            ' deeply are not scanned.
            For Each ctl As Control In pnlHd.Controls
                If TypeOf ctl Is Panel AndAlso CType(ctl, Panel).Tag = "海外" Then
                    ctl.Visible = Visible01
                End If
            Next

            ' The spreadsheet column of field 20 follows the same visibility as the overseas
            ' panels.
            spd1_Main.Columns(m_SpdInfo.Fld(20).Retu).Visible = Visible01

            Dim ime01 As Windows.Forms.ImeMode
            ' When the overseas controls are shown, IME is turned off for the name, address and
            ' contact boxes; otherwise they start in Hiragana input.
            If Visible01 Then
                ime01 = Windows.Forms.ImeMode.Off
            Else
                ime01 = Windows.Forms.ImeMode.Hiragana
            End If
            txtNounyuNm1.ImeMode = ime01
            txtNounyuNm2.ImeMode = ime01
            txtAdr1.ImeMode = ime01
            txtAdr2.ImeMode = ime01
            txtAdr3.ImeMode = ime01
            txtAdr4.ImeMode = ime01
            txtNounyuGotantou.ImeMode = ime01
            txtGotantou.ImeMode = ime01
            txtKenmei.ImeMode = ime01
            txtTekiNm1.ImeMode = ime01
            txtTekiNm2.ImeMode = ime01

            '画面上に配置されているコントロールを確認し，
            '一番右下にあるものの位置から，作成されたパネルのサイズを決定する
            Dim iControlBottom As Integer = 0
            ' Runs after the visibility change above, so panels just hidden are left out of the
            ' height. Example: a lowest visible panel with Top 100 and Height 50 gives a bottom of
            ' 150 and a grpHd height of 187; with no visible panel the height is 37.
            For Each ctl As Windows.Forms.Control In Me.pnlHd.Controls
                If TypeOf ctl Is Windows.Forms.Panel Then
                    If ctl.Visible = True AndAlso ctl.Top + ctl.Height > iControlBottom Then
                        iControlBottom = ctl.Top + ctl.Height
                    End If
                End If
            Next

            '書き出した結果を元にパネルのサイズを決める
            Me.grpHd.Height = iControlBottom + 37

            'サイズをメンバー変数に保存しておく
            Me.m_grpHdHeight = Me.grpHd.Height

            ' m_grpHdHeight has been saved at this point, so the _1 modes of SubChangeMode can
            ' restore this size.
            intRet = 0

        Catch ex As system.Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)                       'スタックトレースオブジェクトの作成
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
        Return intRet
    End Function

    '=========================================================================================
    '   機能    : メニューの活性/非活性設定
    '   返り値  : 正常終了:0  異常終了:-255 + エラーメッセージ
    '   機能説明: 設定
    '   備考    :
    '=========================================================================================
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success or -255 with the error text in PO_ErrMsg.
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            'start 2011.09.28 スプレッドのセルフォーカスを移すように修正
            Dim iRowP As Integer
            Dim iRowN As Integer
            ' Both rows are rounded down to the first row of their DanSuu-row block. Example:
            ' DanSuu 3, m_curRow 7 gives 6, PI_Row 10 gives 9, and the editor is shown at 7 + (9 -
            ' 6) = 10, keeping the same offset inside the block. DanSuu 0 raises a division error,
            ' which the Catch reports.
            iRowP = Me.m_curRow - (Me.m_curRow Mod Me.m_SpdInfo.DanSuu)                         '現在の行位置
            iRowN = PI_Row - (PI_Row Mod Me.m_SpdInfo.DanSuu)                                       '移動先の位置

            '移動した分行を移動する
            Call Me.HideEditor(True)                                                                                ' 編集用コントロールを非表示に
            ' The old editor is hidden before the new one is shown, so only one editing control is
            ' visible.
            Call Me.ShowEditor(Me.m_curRow + (iRowN - iRowP), Me.m_curCol, True, False)      ' 編集用コントロールを表示
            'end 2011.09.28

            Dim intRowMax As Integer = Me.spd1_Main.RowCount - 1            '最終行位置

            ' When row adding is allowed, the last DanSuu rows make up the add block and are left
            ' out. Example: RowCount 12 and DanSuu 3 give intRowMax 11 - 3 = 8.
            If Me.m_GamenKyoka.RowAdd = True Then
                intRowMax -= Me.m_SpdInfo.DanSuu    '最終行位置は「追加」行を省く
            End If

            ' Insert needs edit and add permission and a row at or above intRowMax, so the add
            ' block itself cannot receive an insert.
            If Me.m_GamenKyoka.EditValue = True AndAlso Me.m_GamenKyoka.RowAdd = True AndAlso PI_Row <= intRowMax Then
                Me.mnuRowIns.Enabled = True
            Else
                Me.mnuRowIns.Enabled = False
            End If

            ' Moving up needs PI_Row of at least DanSuu, which excludes the first block.
            If Me.m_GamenKyoka.EditValue = True AndAlso Me.m_GamenKyoka.RowMov = True AndAlso Me.m_SpdInfo.DanSuu - 1 < PI_Row AndAlso PI_Row <= intRowMax Then
                Me.mnuRowUp.Enabled = True
            Else
                Me.mnuRowUp.Enabled = False
            End If

            ' Moving down needs a full block below the row. Example: intRowMax 8 and DanSuu 3
            ' allow rows 0 to 5.
            If Me.m_GamenKyoka.EditValue = True AndAlso Me.m_GamenKyoka.RowMov = True AndAlso 0 <= PI_Row AndAlso PI_Row <= intRowMax - Me.m_SpdInfo.DanSuu Then
                Me.mnuRowDown.Enabled = True
            Else
                Me.mnuRowDown.Enabled = False
            End If

            intRet = 0
        Catch ex As system.Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)                       'スタックトレースオブジェクトの作成
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
        ' Menu states are set only when the editor move succeeded; an exception before them leaves
        ' the menus unchanged.
        Return intRet
    End Function

#End Region

#Region "処理モード変更"
    '=========================================================================================
    '   機能    : 処理モードに応じた画面の使用制限の変更
    '   引数    : PI_Mode   :処理モード
    '   返り値  : なし
    '   機能説明: 処理モードに応じた画面の使用制限
    '   備考    :
    '           :主な処理は、コントロールの「利用可／不可」の切り替え
    '=========================================================================================
    Private Sub SubChangeMode(ByVal PI_Mode As FRM_D11_001.MyMode)
        ' Collects any error from the branches or the Catch; the Finally block shows it once.
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode

                ' On an init error, all three groups are hidden and disabled and F5 to F11 are
                ' marked out of use, leaving only the title menu.
                Case MyMode.InitErr                                                   '初期化エラー
                    Call FK01.FK01_SetMenuItemEnable(Me.titleMenu, "税処理区分変更(&Z)", False)
                    Call FK01.FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", False)
                    Call FK01.FK01_SetMenuItemEnable(Me.titleMenu, "請求先コード確認・変更(&Q)", False)

                    With Me.grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    With Me.grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    With Me.grpKey
                        .Enabled = False
                        .Visible = False
                    End With

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Key-entry stage of a new slip: only grpKey is active, and the header and detail
                ' groups stay hidden until the _2 stage.
                Case MyMode.Add_1                                                     '新規（キー項目入力）
                    Call FK01.FK01_SetMenuItemEnable(Me.titleMenu, "税処理区分変更(&Z)", False)
                    Call FK01.FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", False)
                    Call FK01.FK01_SetMenuItemEnable(Me.titleMenu, "請求先コード確認・変更(&Q)", False)

                    With Me.grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    With Me.grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    Call SetChildCtrlEnabled(Me.pnlKey, True)

                    ' With the Nyuryoku numbering method the user types the slip number; otherwise
                    ' the box is read-only and labelled as a provisional number.
                    If Me.m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        Me.lblDenNo_Title.Text = "伝票No"
                        Me.txtDenNo.ReadOnly = False
                    Else
                        Me.lblDenNo_Title.Text = "仮伝票No"
                        Me.txtDenNo.ReadOnly = True
                    End If

                    ' When gunyURI_HISSU_JYUNO is Ari the customer code is always read-only;
                    ' otherwise it is editable only while txtJyuNo is blank.
                    If FK01.gunyURI_HISSU_JYUNO = FKDef.genmKyokaKbn.Ari Then
                        Me.txtJyuNo.ReadOnly = False
                        Me.txtTokskCd.ReadOnly = True
                    Else
                        Me.txtJyuNo.ReadOnly = False
                        If Trim(Me.txtJyuNo.Text) = "" Then
                            txtTokskCd.ReadOnly = False
                        Else
                            txtTokskCd.ReadOnly = True
                        End If
                    End If

                    Me.txtTokskNm1.ReadOnly = False
                    Me.txtTokskNm2.ReadOnly = False
                    Me.cboTaxProcFl.ReadOnly = False

                    'ヘッダエリアパネルサイズ再設定
                    If Me.m_grpHdHeight <> 0 Then
                        Me.grpHd.Height = Me.m_grpHdHeight
                    End If

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
                    ' A VB Boolean True converts to -1, so multiplying by -1 passes 1 when either
                    ' right is held and 0 otherwise.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, CInt((m_Kengen.Edit Or m_Kengen.Syokai) * -1))
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, CInt(m_Kengen.Delete * -1))
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Edit and delete key entry share one branch: the slip number is typed, customer
                ' fields are read-only, and only F8 or F9 differ by mode.
                Case MyMode.Edit_1, MyMode.Delete_1
                    Call FK01.FK01_SetMenuItemEnable(Me.titleMenu, "税処理区分変更(&Z)", False)
                    Call FK01.FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", False)
                    Call FK01.FK01_SetMenuItemEnable(Me.titleMenu, "請求先コード確認・変更(&Q)", False)

                    With Me.grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    With Me.grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    Call SetChildCtrlEnabled(Me.pnlKey, True)

                    Me.lblDenNo_Title.Text = "伝票No"
                    Me.txtDenNo.ReadOnly = False

                    Me.txtJyuNo.ReadOnly = True
                    Me.txtTokskCd.ReadOnly = True
                    Me.txtTokskNm1.ReadOnly = True
                    Me.txtTokskNm2.ReadOnly = True
                    Me.cboTaxProcFl.ReadOnly = True

                    'ヘッダエリアパネルサイズ再設定
                    If Me.m_grpHdHeight <> 0 Then
                        Me.grpHd.Height = Me.m_grpHdHeight
                    End If

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, CInt(m_Kengen.Add * -1))
                    If PI_Mode = MyMode.Edit_1 Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)
                        Call SyoriBtnChg(SyoriBtnIdxCom.F9, CInt(m_Kengen.Delete * -1))
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F8, CInt((m_Kengen.Edit Or m_Kengen.Syokai) * -1))
                        Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Detail stage for all three modes: the key panel is locked and the header and
                ' detail groups are shown.
                Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2
                    ' Tax and billing menu items are enabled only for existing slips; the tax one
                    ' also needs EditValue.
                    If PI_Mode <> MyMode.Add_2 Then
                        If Me.m_GamenKyoka.EditValue = True Then
                            Call FK01.FK01_SetMenuItemEnable(Me.titleMenu, "税処理区分変更(&Z)", True)
                        End If
                        Call FK01.FK01_SetMenuItemEnable(Me.titleMenu, "請求先コード確認・変更(&Q)", True)
                    End If
                    Call FK01.FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", True)

                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' Every key panel child is disabled first, then txtDenNo is re-enabled for
                    ' Add_2 under the Nyuryoku method.
                    Call Me.SetChildCtrlEnabled(Me.pnlKey, False)
                    If PI_Mode = MyMode.Add_2 And Me.m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        With Me.txtDenNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    ' The customer code stays enabled but read-only in all three modes.
                    With Me.txtTokskCd
                        .Enabled = True
                        .ReadOnly = True
                    End With

                    ' Customer names stay editable except in Delete_2; the lock further below can
                    ' still disable them.
                    If PI_Mode <> MyMode.Delete_2 Then
                        With Me.txtTokskNm1
                            .Enabled = True
                            .ReadOnly = False
                        End With
                        With Me.txtTokskNm2
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    With Me.grpHd
                        .Enabled = True
                        .Visible = True
                    End With

                    '簡易ヘッダの出力
                    Dim strDummyMsg As String = ""
                    ' Any error message from ShrinkHeaderPanel goes into a local string that is
                    ' never shown.
                    Call ShrinkHeaderPanel(strDummyMsg)

                    '海外関連
                    If HideControls_On_GaikokuFl(Me.m_Toksk.GAIKOKU_FL, strErrMsg) <> 0 Then Exit Sub

                    ' The cash option of the GenkakeFl choice is hidden and disabled when the
                    ' target's tax process flag is SeiqSoto.
                    If Me.m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto Then
                        With Me.radGenkakeFl_Cash
                            .Enabled = False
                            .Visible = False
                        End With
                    Else
                        With Me.radGenkakeFl_Cash
                            .Enabled = True
                            .Visible = True
                        End With
                    End If

                    With Me.grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    ' Outside Add_2, a DEN_NO of 999999999 changes the header text of field 25's
                    ' column; every other case uses the other text.
                    If PI_Mode <> MyMode.Add_2 And Me.m_UriOld.DEN_NO = 999999999 Then
                        With Me.m_SpdInfo.Fld(25)
                            Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "消費税額"
                        End With
                    Else
                        With Me.m_SpdInfo.Fld(25)
                            Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "売上金額"
                        End With
                    End If

                    ' The same DEN_NO test, or missing edit permission, disables the header panel,
                    ' the GenkakeFl panel, the tax, discount and customer name boxes.
                    If m_GamenKyoka.EditValue = False OrElse (PI_Mode <> MyMode.Add_2 And Me.m_UriOld.DEN_NO = 999999999) Then
                        '編集不可の場合
                        Call SetChildCtrlEnabled(Me.pnlHd, False)
                        Call ChangeEnabled_Panel(Me.pnlGenkakeFl, False)
                        Me.txtZeiSum.Enabled = False                         '売上税額
                        Me.txtNebiki.Enabled = False                         '値引
                        Me.txtTokskNm1.Enabled = False                         '得意先名
                        Me.txtTokskNm2.Enabled = False                         '得意先名２
                    End If

                    If PI_Mode = MyMode.Edit_2 Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Else
                        ' DbKousin * -1 passes 1 when the flag is True and 0 when it is False, as
                        ' at F8 in Add_1.
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, CInt(m_GamenKyoka.DbKousin * -1))
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    ' CInt of a comparison yields -1 when it is True and 0 when it is False, so
                    ' only the button for the current mode gets -1.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, CInt(PI_Mode = MyMode.Add_2))
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, CInt(PI_Mode = MyMode.Edit_2))
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, CInt(PI_Mode = MyMode.Delete_2))
                    ' F10 is usable only for Edit_2 when DEN_NO is not 999999999,
                    ' gunyURI_HISSU_JYUNO is not Ari and the user has add rights.
                    If PI_Mode = MyMode.Edit_2 AndAlso Me.m_UriOld.DEN_NO <> 999999999 AndAlso FK01.gunyURI_HISSU_JYUNO <> FKDef.genmKyokaKbn.Ari AndAlso m_Kengen.Add Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, CInt(SyoriBtnState.CanUse))
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, CInt(SyoriBtnState.OutOfUse))
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, CInt(SyoriBtnState.CanUse))

                ' For an unknown mode only the message is set; the steps after the Select still
                ' run, and the mode label is cleared by its Case Else.
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf &
                                      "PI_Mode = " & CStr(CInt(PI_Mode)) & "  " & "SubChangeModeプロシージャ"
            End Select

            '処理モードに応じた即伝入力可・不可を設定
            Call SetSokudenCheck(PI_Mode)

            '処理区分に応じた処理モード表示の変更
            With Me.lblMode
                ' Add, edit and delete get their own label text and colour; both stages of a mode
                ' share them.
                Select Case PI_Mode
                    Case MyMode.Add_1, MyMode.Add_2
                        .Text = "新規伝票"
                        .BackColor = gcolorModeNew
                    Case MyMode.Edit_1, MyMode.Edit_2
                        .Text = "伝票修正"
                        .BackColor = gcolorModeEdt
                    Case MyMode.Delete_1, MyMode.Delete_2
                        .Text = "伝票削除"
                        .BackColor = gcolorModeDel
                    Case Else
                        .Text = ""
                        .BackColor = Color.Transparent
                End Select
            End With

            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2
                    ' A nonzero IMPORT_FL on an existing slip marks its type label; all other
                    ' modes clear it.
                    If Me.m_UriOld.IMPORT_FL <> 0 Then
                        Me.lblDenpyoSyu.Text = "インポート"
                    Else
                        Me.lblDenpyoSyu.Text = ""
                    End If
                Case Else
                    Me.lblDenpyoSyu.Text = ""
            End Select

            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2
                    ' The update time and input operator are shown only for existing slips in the
                    ' detail stage.
                    Me.lblDenpyoInfo.Text = "更新日時：" & Me.m_UriOld.CHG_YMD & vbCrLf &
                                                        "入力担当者：" & Me.m_UriOld.INPMAN_RM
                Case Else
                    Me.lblDenpyoInfo.Text = ""
            End Select

            '処理区分を保存
            Me.m_Mode = PI_Mode

        Catch ex As System.Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '内部でエラーが発生していた場合、メッセージを表示
            If strErrMsg <> "" Then
                ' Shows errors from any source here: a caught exception, an unknown mode or a
                ' failed HideControls_On_GaikokuFl call.
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
