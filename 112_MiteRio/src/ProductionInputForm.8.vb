' Configures the FarPoint Spread grid and drives the form's screen state: which key, header and
' body groups are shown, which function keys work, which row menu items are enabled, and where the
' in-cell editor sits. SubChangeMode stores the chosen mode in m_Mode, which
' ChangeKosinBtnStateToCanUse later checks before enabling F5. ChangeMenuEnabled and ShowEditor
' share m_curRow and m_curCol; ShowEditor writes them first and then runs SetEditor,
' EditorUpdateFromCell and ResizeEditor in that order. Recursive helpers walk Panel and GroupBox
' children to set Enabled, clear Modified or allow drop. Functions report failure as -255 with a
' message, while subs show the message in a box.
Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

#Region "コントロールメソッド"
    ''' <summary>
    ''' スプレッドコントロールの初期化を行います。
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT) エラー時のメッセージ</param>
    ''' <returns>= 0 : 正常
    '''          < 0 : エラー
    '''</returns>
    Private Function SpdInitialize( _
        ByRef PO_ErrMsg As String) As Integer

        '   スプレッド初期化

        Dim LI_Ret As Integer   '   戻り値
        ' Counters shared by the array-building loops below; LI_RowCnt indexes the field table
        ' m_SpdInfo.Fld, not sheet rows.
        Dim LI_ColCnt = 0           '   列カウンタ
        Dim LI_RowCnt = 0           '   行カウンタ
        Dim LB_Disp() As Boolean    '   表示属性格納
        Const C_FORMNAME As String = "SpdInitialize"       '   プロシージャ名

        ' Any exception in the setup, such as an index past the field table or the LB_Disp array,
        ' lands in the Catch and leaves the return value at -255.
        Try

            '   戻り値初期化

            LI_Ret = -255
            PO_ErrMsg = ""


            '   タブ常時表示

            Spread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            ' Docking to Fill makes the grid take all remaining space of its parent container.
            Spread.Dock = DockStyle.Fill


            '   フォーカスインジケータ非表示
            Call SpdComm.SetFocusIndicator(Spread)

            '   入力マップ変更
            Call SpdComm.ChangeInputmap(Spread)

            '   セル複数選択不可
            Spread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            '   アクティブシート決定
            With spd1_Main

                '   スプレッドのセル参照はR1C1形式
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                '   複数行範囲選択不可
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single

                '   セル範囲選択方式はセル単位
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

                '   操作モードは標準
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                '   行ヘッダー幅変更不可
                .RowHeader.Columns(-1).Resizable = False

                '   デフォルト行高さ設定
                .Rows.Default.Height = 20

                '   ヘッダー行高さ変更不可設定
                .Rows(-1).Resizable = False
                ' Index -1 addresses every row, so both sheet rows and column header rows are made
                ' non-resizable.
                .ColumnHeader.Rows(-1).Resizable = False

                '   列数設定
                .ColumnCount = m_SpdInfo.ColCnt_All

                '   非表示列の非表示設定
                '      注意！：結合セルがある場合以外は不要
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                '   表示・非表示属性格納用配列の初期化
                '       初期値:False(非表示)
                ReDim LB_Disp(m_SpdInfo.ColCnt_Dsp - 1)
                ' Starts every displayed column as hidden; a column becomes visible below only if
                ' a displayed field covers it.
                For LI_ColCnt = 0 To LB_Disp.Length - 1
                    LB_Disp(LI_ColCnt) = False
                Next LI_ColCnt

                '   表示・非表示属性の内容を配列へコピー
                For LI_RowCnt = 0 To 20
                    ' The loop reads exactly 21 fields (0 to 20), so m_SpdInfo.Fld must hold at
                    ' least 21 entries or the Catch returns -255.
                    With m_SpdInfo.Fld(LI_RowCnt)
                        If .IsDisp Then
                            ' Marks every column the field spans, e.g. Retu = 3 and ColSpan = 2
                            ' marks columns 3 and 4; Retu + ColSpan - 1 must stay below
                            ' ColCnt_Dsp.
                            For LI_ColCnt = .Retu To .Retu + .ColSpan - 1
                                LB_Disp(LI_ColCnt) = True
                            Next LI_ColCnt
                        End If
                    End With
                Next LI_RowCnt

                '   表示・非表示属性の更新
                For LI_ColCnt = 0 To LB_Disp.Length - 1
                    ' Columns only ever get hidden here, never shown, so a column is visible only
                    ' if it lies below ColCnt_Dsp and at least one displayed field covers it.
                    If LB_Disp(LI_ColCnt) = False Then
                        spd1_Main.Columns(LI_ColCnt).Visible = False
                    End If
                Next LI_ColCnt

            End With

            '   正常終了
            LI_Ret = 0

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is the current method, so the message carries the
            ' exception text, the declaring type name and the method name.
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                         New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & _
                         ControlChars.CrLf & _
                         New StackTrace().GetFrame(0).GetMethod().Name
        End Try

        ' Returns 0 only when every step completed, otherwise -255 with PO_ErrMsg filled.
        Return LI_Ret


    End Function

    ''' <summary>
    ''' 各メニュー更新可否制御します(行移動、行挿入)
    ''' </summary>
    ''' <param name="PI_Row">(In)入力対象行</param>
    ''' <param name="PO_ErrMsg">(OUT) エラー時のメッセージ</param>
    ''' <returns>=0:正常,その他:異常</returns>
    Private Function ChangeMenuEnabled( _
               ByVal PI_Row As Integer, _
               ByRef PO_ErrMsg As String) As Integer

        Dim LI_Ret As Integer
        ' Row numbers of the first row in a record block, where each record spans DanSuu sheet
        ' rows.
        Dim LI_curRowTblNo As Integer
        Dim LI_IniRowTblNo As Integer
        Dim LI_RowCnt As Integer
        Const C_FORMNAME As String = "ChangeMenuEnabled"       '   プロシージャ名

        Try


            LI_Ret = -255    '   実行結果の初期化
            PO_ErrMsg = ""     '   エラーメッセージの初期化

            ' Example with DanSuu = 2: m_curRow = 5 gives 5 - 1 = 4, the first row of its block. A
            ' DanSuu of 0 makes Mod throw, which the Catch turns into -255.
            LI_curRowTblNo = Me.m_curRow - (Me.m_curRow Mod Me.m_SpdInfo.DanSuu)       '現在の行が属する段の先頭行
            LI_IniRowTblNo = PI_Row - (PI_Row Mod Me.m_SpdInfo.DanSuu)       '引数渡された行が属する段の先頭行


            Call HideEditor(True)
            ' Moves the editor into the target block at the same offset within the block, e.g.
            ' m_curRow 5, block starts 4 and 8 give row 5 + (8 - 4) = 9.
            Call ShowEditor(m_curRow + (LI_IniRowTblNo - LI_curRowTblNo), m_curCol, True)

            '最終行を調査
            LI_RowCnt = spd1_Main.RowCount - 1
            ' When rows may be added, the last DanSuu rows form the blank entry block and are
            ' excluded, e.g. RowCount 10 and DanSuu 2 give last data row 9 - 2 = 7.
            If m_GamenKyoka.RowAdd = True Then
                LI_RowCnt = LI_RowCnt - m_SpdInfo.DanSuu
            End If


            '******************************************
            '   行挿入可能判定
            '******************************************

            If m_GamenKyoka.EditValue = True AndAlso _
                    m_GamenKyoka.RowAdd = True AndAlso _
                    PI_Row <= LI_RowCnt Then
                ' Insert needs edit permission, row-add permission and a target row within the
                ' data rows, not the blank entry block.
                Me.mnuRowIns.Enabled = True
            Else
                Me.mnuRowIns.Enabled = False
            End If

            '********************************************
            '   行アップ可能判定
            '********************************************

            If m_GamenKyoka.EditValue = True AndAlso _
                    m_GamenKyoka.RowMov = True AndAlso _
                    m_SpdInfo.DanSuu - 1 < PI_Row AndAlso PI_Row <= LI_RowCnt Then
                ' Moving up needs a row past the first block, i.e. PI_Row >= DanSuu, and within
                ' the data rows.
                Me.mnuRowUp.Enabled = True
            Else
                Me.mnuRowUp.Enabled = False
            End If

            '********************************************
            '   行ダウン可能判定
            '********************************************
            If m_GamenKyoka.EditValue = True AndAlso _
                    m_GamenKyoka.RowMov = True AndAlso _
                    0 <= PI_Row AndAlso PI_Row <= (LI_RowCnt - m_SpdInfo.DanSuu) Then
                ' Moving down needs a following data block: with last row 7 and DanSuu 2, PI_Row
                ' must be at most 5.
                Me.mnuRowDown.Enabled = True
            Else
                Me.mnuRowDown.Enabled = False
            End If


            ' Set only after all three menu items are updated; an exception leaves -255 and the
            ' menus as far as they got.
            LI_Ret = 0    '   実行結果の書き換え

        Catch ex As Exception

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                         New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & _
                         ControlChars.CrLf & _
                         New StackTrace().GetFrame(0).GetMethod().Name

        End Try

        '   戻り値設定
        Return LI_Ret

    End Function

    ''' <summary>
    '''  画面の状態を設定します。
    ''' </summary>
    ''' <param name="PI_Mode">(IN)画面の状態</param>
    Private Sub SubChangeMode( _
                ByVal PI_Mode As MyMode)

        Dim LO_Ctl As Windows.Forms.Control
        Const C_FORMNAME As String = "SubChangeMode"       '   プロシージャ名
        ' Shared by the invalid-mode branch and the Catch; the Finally shows it whenever it is not
        ' empty.
        Dim LS_ErrMsg As String = ""

        Try

            Select Case PI_Mode
                ' Initialization failure: all three groups are hidden and disabled and every
                ' function key F5 to F11 is out of use.
                Case MyMode.InitErr

                    With Me.grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.HeaderGroup
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.BodyGroup
                        .Enabled = False
                        .Visible = False
                    End With

                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.AddKeyInput  '追加１

                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With

                    LO_Ctl = Me.pnlKey
                    SetChildCtrlEnabled(LO_Ctl, True)

                    ' With input numbering the user types the slip number; otherwise the field is
                    ' read-only and labeled as a provisional number.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        Me.lblDenNo_Title.Text = "伝票No"
                        Me.txtDenNo.ReadOnly = False
                    Else
                        Me.lblDenNo_Title.Text = "仮伝票No"
                        Me.txtDenNo.ReadOnly = True
                    End If

                    Me.OrderNoBox.ReadOnly = True
                    Me.txtKanseihinCd.ReadOnly = False


                    Me.lblJyuNo_Title.Visible = True
                    Me.lblJLineNo_Title.Visible = True
                    Me.OrderNoBox.Visible = True
                    Me.lblJLineNo.Visible = True

                    With Me.HeaderGroup
                        .Enabled = False
                        .Visible = False
                    End With

                    ' Restores the header height saved when a detail mode was last entered; zero
                    ' means no detail mode has been shown yet.
                    If Not m_grpHdHeight = 0 Then
                        Me.HeaderGroup.Height = m_grpHdHeight
                    End If

                    With Me.BodyGroup
                        .Enabled = False
                        .Visible = False
                    End With

                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.InUse)
                    ' In VB True is -1, so -(True) is 1 and -(False) is 0: the key gets the state
                    ' whose value is 1 when the user may edit or view, else the state with value
                    ' 0.
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, CType(-(m_Kengen.Edit Or m_Kengen.Syokai), FRM_COM01_001.SyoriBtnState))
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, CType(-(m_Kengen.Delete), FRM_COM01_001.SyoriBtnState))
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' Edit and delete key entry differ only in which of F8 and F9 is marked in use;
                ' both clear the order number and line number.
                Case MyMode.EditKeyInput, MyMode.DeleteKeyInput  '編集１（伝票修正）、削除1（伝票削除）

                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With

                    LO_Ctl = Me.pnlKey
                    SetChildCtrlEnabled(LO_Ctl, True)

                    Me.lblDenNo_Title.Text = "伝票No"
                    Me.txtDenNo.ReadOnly = False
                    Me.OrderNoBox.ReadOnly = True
                    ' Unlike add mode the product code cannot be typed here, only the slip number.
                    Me.txtKanseihinCd.ReadOnly = True

                    Me.lblJyuNo_Title.Visible = True
                    Me.lblJLineNo_Title.Visible = True
                    Me.OrderNoBox.Visible = True
                    Me.lblJLineNo.Visible = True
                    Me.OrderNoBox.Text = ""
                    Me.lblJLineNo.Text = ""

                    With Me.HeaderGroup
                        .Enabled = False
                        .Visible = False
                    End With

                    If Not m_grpHdHeight = 0 Then
                        Me.HeaderGroup.Height = m_grpHdHeight
                    End If

                    With Me.BodyGroup
                        .Enabled = False
                        .Visible = False
                    End With

                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, CType(-(m_Kengen.Add), FRM_COM01_001.SyoriBtnState))

                    If PI_Mode = MyMode.EditKeyInput Then
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.InUse)
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, CType(-(m_Kengen.Delete), FRM_COM01_001.SyoriBtnState))
                    Else
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, CType(-(m_Kengen.Edit Or m_Kengen.Syokai), FRM_COM01_001.SyoriBtnState))
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.InUse)
                    End If

                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.AddDetailInput, MyMode.EditDetailInput, MyMode.DeleteDetailInput  '追加、編集２

                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With

                    LO_Ctl = Me.pnlKey
                    ' The key panel is locked while details are entered; only the slip number
                    ' under add mode with input numbering is re-enabled below.
                    SetChildCtrlEnabled(LO_Ctl, False)

                    If PI_Mode = MyMode.AddDetailInput And m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        With Me.txtDenNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    With Me.txtKanseihinCd
                        .Enabled = True
                        .ReadOnly = True
                    End With

                    Me.lblJyuNo_Title.Visible = False
                    Me.lblJLineNo_Title.Visible = False
                    Me.OrderNoBox.Visible = False
                    Me.lblJLineNo.Visible = False

                    With Me.HeaderGroup
                        .Enabled = True
                        .Visible = True
                    End With

                    ' Saves the visible header height so the key-input modes can restore it after
                    ' the group is hidden.
                    m_grpHdHeight = Me.HeaderGroup.Height

                    ' Without edit permission the header fields stay shown but disabled.
                    If m_GamenKyoka.EditValue = False Then
                        LO_Ctl = Me.HeaderPanel
                        SetChildCtrlEnabled(LO_Ctl, False)
                    End If

                    With Me.BodyGroup
                        .Enabled = True
                        .Visible = True
                    End With

                    If PI_Mode = MyMode.EditDetailInput Then
                        ' F5 starts unusable in edit detail mode; ChangeKosinBtnStateToCanUse
                        ' turns it on once a change is made.
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Else
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, CType(-(m_GamenKyoka.DbKousin), FRM_COM01_001.SyoriBtnState))
                    End If

                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.CanUse)
                    ' The Boolean is converted without negation here, so True gives the enum value
                    ' -1 and False gives 0.
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, CType(PI_Mode = MyMode.AddDetailInput, FRM_COM01_001.SyoriBtnState))
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, CType(PI_Mode = MyMode.EditDetailInput, FRM_COM01_001.SyoriBtnState))
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, CType(PI_Mode = MyMode.DeleteDetailInput, FRM_COM01_001.SyoriBtnState))
                    ' Copy (F10) is offered only when editing an existing slip and the user may
                    ' also add.
                    If PI_Mode = MyMode.EditDetailInput AndAlso m_Kengen.Add = True Then
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    End If
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                Case Else


                    ' An unknown mode sets no controls; the message is shown in the Finally, and
                    ' the mode is still stored below.
                    LS_ErrMsg = "入力パラメータが不正です。" & ControlChars.CrLf & _
                                "PI_Mode = " & CStr(PI_Mode) & _
                                  "  SubChangeModeプロシージャ"

            End Select
            ' The mode label text and color follow the add, edit or delete family regardless of
            ' key or detail stage.
            With Me.lblMode
                Select Case PI_Mode
                    Case MyMode.AddKeyInput, MyMode.AddDetailInput
                        .Text = "新規伝票"
                        .BackColor = FK01.gcolorModeNew
                    Case MyMode.EditKeyInput, MyMode.EditDetailInput
                        .Text = "伝票修正"
                        .BackColor = FK01.gcolorModeEdt
                    Case MyMode.DeleteKeyInput, MyMode.DeleteDetailInput
                        .Text = "伝票削除"
                        .BackColor = FK01.gcolorModeDel
                    Case Else
                        .Text = ""
                        .BackColor = Color.Transparent
                End Select
            End With

            Select Case PI_Mode
                Case MyMode.EditDetailInput, MyMode.DeleteDetailInput
                    ' Shows the last update time and entry person from the loaded record m_PrdOld,
                    ' only while an existing slip is open in detail.
                    lblDenpyoInfo.Text = "更新日時：" & m_PrdOld.CHG_YMD & ControlChars.CrLf & _
                                          "入力担当者：" & m_PrdOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""
            End Select

            ' Reached only when no exception occurred, so m_Mode keeps its old value if setup
            ' fails.
            m_Mode = PI_Mode


        Catch ex As Exception
            LS_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                         New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & _
                         ControlChars.CrLf & _
                         New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If Not LS_ErrMsg = "" Then

                MessageBox.Show(LS_ErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>配下に存在するすべてのコントロールのENABLED属性を変更します</summary>
    ''' <param name="PI_Container"></param>
    ''' <param name="PI_ChildEnabled"></param>
    ''' <remarks>対象はボタン,コンボボックス,テキストボックス,チェックボックス</remarks>
    Private Sub SetChildCtrlEnabled( _
        ByRef PI_Container As Control, _
        ByVal PI_ChildEnabled As Boolean)

        ' Controls are matched by their exact type name, so other types, such as labels, keep
        ' their Enabled state.
        Dim LO_ChildCtl As Windows.Forms.Control

        For Each LO_ChildCtl In PI_Container.Controls
            Select Case TypeName(LO_ChildCtl)
                Case "Ctl_GcColorText" _
                    , "Ctl_GcColorNum" _
                    , "Ctl_GcColorDate" _
                    , "Ctl_GcColorCombo" _
                    , "Ctl_GcCdBox" _
                    , "Ctl_ColorCheck" _
                    , "Ctl_ColorRadio" _
                    , "Button"

                    LO_ChildCtl.Enabled = PI_ChildEnabled

                ' Containers themselves keep their Enabled state; only their children are changed,
                ' through recursion.
                Case "Panel", "GroupBox"  '   背景色制御のためパネル、グループボックスを直接指定

                    If LO_ChildCtl.HasChildren = True Then
                        SetChildCtrlEnabled(LO_ChildCtl, PI_ChildEnabled)
                    End If

            End Select
        Next LO_ChildCtl

    End Sub
    ''' <summary>
    ''' 引数で指定されるパネルコントロールのEnabledプロパティを
    ''' 制御します(true:有効 false:無効)
    ''' </summary>
    ''' <param name="PI_Panel">(IN/OUT)制御するパネルコントロール</param>
    ''' <param name="PI_Enabled">(IN)制御するパネルコントロールが有効かどうか</param>
    Private Sub ChangeEnabled_Panel( _
                       ByRef PI_Panel As Windows.Forms.Panel, _
                       ByVal PI_Enabled As Boolean)

        ' A disabled panel is painted with the locked color; an enabled one is transparent so the
        ' parent's background shows.
        With PI_Panel
            If PI_Enabled = True Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With


    End Sub

    ''' <summary>引数にわたされたコントロールコンテナ内の各コントロールの入力状態初期化</summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)

        Dim LI_cnt As Integer
        Dim LO_Ctl As Windows.Forms.Control

        ' ParamArray lets several containers be reset in one call; the recursive call passes a
        ' single child container.
        For LI_cnt = 0 To PI_Container.Length - 1
            For Each LO_Ctl In PI_Container(LI_cnt).Controls
                Select Case TypeName(LO_Ctl)
                    ' Only these five input types have Modified cleared; check boxes, radios and
                    ' buttons are not touched.
                    Case "Ctl_GcColorText"
                        DirectCast(LO_Ctl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        DirectCast(LO_Ctl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        DirectCast(LO_Ctl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        DirectCast(LO_Ctl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        DirectCast(LO_Ctl, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If LO_Ctl.HasChildren = True Then
                            InitChildCtrlModified(LO_Ctl)
                        End If
                End Select
            Next LO_Ctl
        Next LI_cnt
    End Sub
    ''' <summary>引数にわたされたコントロールコンテナ内の各コントロールのドラッグドロップ属性の初期化</summary>
    ''' <param name="PI_Container">ドラッグドロップされた値の検索対象とする値の入るコンボをもつドラッグドロップ元のテキストボックス</param>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        Dim LI_cnt As Integer
        Dim LO_Ctl As Windows.Forms.Control
        ' Select Case on True picks the first Case whose TypeOf test is True.
        Dim LB_ALLOW As Boolean = True

        For LI_cnt = 0 To PI_Container.Length - 1
            For Each LO_Ctl In PI_Container(LI_cnt).Controls
                Select Case LB_ALLOW
                    Case TypeOf LO_Ctl Is Ctl_GcColorText
                        ' Only text boxes with at least one side button whose first button is
                        ' shown get drop allowed on their drop-down; nothing is ever set back to
                        ' False.
                        If DirectCast(LO_Ctl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso _
                           DirectCast(LO_Ctl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                            DirectCast(LO_Ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    Case TypeOf LO_Ctl Is Panel, TypeOf LO_Ctl Is GroupBox
                        If LO_Ctl.HasChildren = True Then
                            InitChildCtrlAllowDrop(LO_Ctl)
                        End If
                End Select
            Next LO_Ctl
        Next LI_cnt
    End Sub

    ''' <summary>
    ''' 画面制御 - 更新遷移時の更新処理ボタン制御をおこないます。
    ''' 未更新なら更新ボタンを有効にします。
    ''' </summary>
    Private Sub ChangeKosinBtnStateToCanUse()
        ' Runs only in edit detail mode with update permission and edit authority; the
        ' btnF5.Enabled check skips the call once F5 is already usable.
        If m_Mode = MyMode.EditDetailInput AndAlso _
           m_GamenKyoka.DbKousin AndAlso Not btnF5.Enabled AndAlso m_Kengen.Edit Then
            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)
        End If
    End Sub

    ''' <summary>
    ''' 指定されたセルに入力コントロールを表示します(ダイアログの非表示も可能)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True, Optional ByVal PI_AutoSansyo As Boolean = False)
        Dim LS_ErrMsg As String = ""
        Const C_FORMNAME As String = "ShowEditor"

        Try
            '参照値保持
            m_curCol = PI_Col
            ' Stored first because SetEditor, EditorUpdateFromCell and ResizeEditor read the
            ' current row and column.
            m_curRow = PI_Row

            '対象のコントロール初期化
            m_curEditor = Nothing

            If PI_EditorFocus = True Then
                '説明を表示
                ShowSetumei("", PI_Row, PI_Col)
            End If

            ' A negative row or column skips cell activation, but an editor may still be looked up
            ' for it.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                'セルが選択できるのであれば選択
                With Spread
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, _
                                    FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With
            End If

            '入力コントロからコントロール位置に情報を設定
            Call SetEditor()
            ' Clearing m_curEditor above makes this true when SetEditor finds no editor for the
            ' cell; exiting still runs the Finally, which shows nothing.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            '入力コントロールのデータ更新
            Call EditorUpdateFromCell()
            '入力コントロールのサイズをセルの表示位置に合わせる
            Call ResizeEditor()

            'ユーザーに表示
            m_curEditor.Show()
            ' Brought to front so the editor sits above the grid cell it covers.
            m_curEditor.BringToFront()
            If PI_EditorFocus = True Then
                m_curEditor.Focus()
            End If

        Catch ex As Exception
            LS_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & _
                        ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Errors are reported here instead of being returned, so callers get no failure
            ' signal.
            If LS_ErrMsg <> "" Then
                MessageBox.Show(LS_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region


End Class
