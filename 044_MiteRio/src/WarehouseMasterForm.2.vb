' Sets up and drives the warehouse master screen's list grid spdMaster, and switches between the
' list panel pnl1 and the single-record panel pnlKobetu. SetSpdDefine builds the 26-column grid.
' SetSpdCellLock then decides which cells in a row range may be edited, treating an empty column
' 22 (登録日時) as a row not yet saved and checking the m_kengen* flags. SubChangeMode maps each
' MyMode to a function-key button layout and records it in m_mode; the two Show*Panel functions
' call it around their panel swaps. In the list, grid events track the current cell in m_curRow
' and m_curCol and place a separate overlay control m_curEditor over that cell through ShowEditor
' and ResizeEditor, so those fields must stay in step with the active cell.
Option Explicit On
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class WarehouseMasterForm
    Inherits FRM_COM01_001

    '----------------------------------------------------------------------------------------------
    '定数宣言
    '----------------------------------------------------------------------------------------------
    'スタイル設定

    '----------------------------------------------------------------------------------------------
    '変数宣言
    '----------------------------------------------------------------------------------------------

    'スプレッドの行列・エディタ

    'スプレッドの項目

    '詳細側との受け渡し変数

    '入力モード

    'コントロール

#Region "画面初期化関連（共通機能）"
    ''' <summary>
    ''' Returns 0 only when every step completes. rtn stays -255 if a named-style helper returns
    ''' nonzero, through GoTo PROC_EXIT, which still passes through Finally, or if an exception is
    ''' caught. Whatever text msg holds when Finally runs is shown in a dialog, including any text a
    ''' helper left in it.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim msg As String = ""
        Dim rtn As Integer = -255

        Try
            'スプレッド全体
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            SpdComm.SetFocusIndicator(spdMaster)
            SpdComm.ChangeInputmap(spdMaster)
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            '選択
            spdMaster.ActiveSheet.ReferenceStyle = Model.ReferenceStyle.R1C1
            ' Single-cell selection with block selection turned off keeps the active cell as the
            ' only target, and ShowEditor positions its overlay on that cell.
            With spdMaster.ActiveSheet.Models.Selection
                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell
            End With

            'シート全体
            spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '名前付きスタイル
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, msg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then GoTo PROC_EXIT
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, msg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then GoTo PROC_EXIT
            If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, msg, CellType.DateTimeFormat.LongDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then GoTo PROC_EXIT
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0.0, 999999999.0, False, msg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then GoTo PROC_EXIT

            'ｼｰﾄ設定（フレーム部）
            With spdMaster.ActiveSheet
                ' 列数 
                .ColumnCount = 26

                ' 行数
                .RowCount = 0

                ' 先頭列の非表示
                .Columns(0).Visible = False

                ' 列ヘッダ・幅
                Dim cIdx As Integer = 2
                ' Columns 0 and 1 get no label here: column 0 is hidden and column 1 is the delete
                ' check column m_delCol. Each block below advances cIdx by one, and the last index
                ' reached is 25, the final column of the 26.
                With .Columns(cIdx)
                    .Label = "ｺｰﾄﾞ"
                    .Width = 40.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "名称"
                    .Width = 140.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "略名"
                    .Width = 100.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "カナ"
                    .Width = 230.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "郵便番号"
                    .Width = 70.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "住所１"
                    .Width = 290.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "住所２"
                    .Width = 290.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "電話番号"
                    .Width = 130.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "FAX番号"
                    .Width = 130.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "メール"
                    .Width = 200.0F
                End With
                ' The header cell of the next column, 12, spans two columns, so the 倉庫分類 heading
                ' also covers the unlabeled column 13; column 14 after it is hidden.
                .ColumnHeader.Cells(0, cIdx + 1).ColumnSpan = 2

                cIdx += 1
                With .Columns(cIdx)
                    .Label = "倉庫分類"
                    .Width = 60.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Width = 100.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Visible = False
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "事業所"
                    .Width = 100.0F
                End With
                ' Same pattern as above: the 営業担当 header at column 16 spans the unlabeled column
                ' 17, and column 18 is hidden.
                .ColumnHeader.Cells(0, cIdx + 1).ColumnSpan = 2

                cIdx += 1
                With .Columns(cIdx)
                    .Label = "営業担当"
                    .Width = 60.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Width = 100.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Visible = False
                End With
                cIdx += 1
                ' Column 19 is followed by the hidden column 20, and columns 21 to 25 close the
                ' layout.
                With .Columns(cIdx)
                    .Label = "倉庫区分"
                    .Width = 170.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Visible = False
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "使用区分"
                    .Width = 100.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "登録日時"
                    .Width = 140.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "更新日時"
                    .Width = 140.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "入力担当者"
                    .Width = 95.0F
                End With
                cIdx += 1
                With .Columns(cIdx)
                    .Label = "更新回数"
                    .Width = 75.0F
                End With

                'メンバ変数に格納
                m_chgCol = 0
                ' These indices, with m_chgCol above, must match the layout just built. Column 2
                ' is the code column, and column 22 (登録日時) is m_trkCol, whose emptiness
                ' SetSpdCellLock and ShowEditor use to tell an unsaved row from a loaded one.
                m_delCol = 1
                m_cdCol = 2
                m_nmCol = 3
                m_rmCol = 4
                m_trkCol = 22
            End With
            rtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            ' A StackTrace created inside the handler has this method as frame 0, so the message
            ' adds this form's type and the method name after the exception text.
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
PROC_EXIT:
        SetSpdDefine = rtn
    End Function

    'セルのロック切り替え
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Applies editing states to rows PI_FirstRow through PI_LastRow. It returns 0, or -255
        ' with PO_ErrMsg filled when an exception is caught, and unlike the other routines here it
        ' shows no dialog itself. The new-row test reads column 22 of PI_FirstRow only, so every
        ' row in the range gets that row's treatment.
        Dim para_File001_CuCD_IDX As Integer  '項目インデックス
        Dim para_File001_Yubin_Idx_START As Integer  '項目インデックス（開始）
        Dim para_File001_Yubin_Idx_End As Integer  '項目インデックス（終了）
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            '*削除欄の制御
            '権限がある、または登録時にはチェック可能とする。それ以外はロック
            If m_kengenDel Or (spdMaster.ActiveSheet.Cells(PI_FirstRow, 22).Text = "") Then
                ' The delete column 1 is editable when the user holds delete rights. For a row
                ' whose column 22 is empty, delete rights are not needed.
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, genmCellState.Editable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False
            Else
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True 'Lockプロパティーはボタンの使用可否に使用される
            End If

            '*コード欄以降項目の制御
            If (m_kengenAdd And spdMaster.ActiveSheet.Cells(PI_FirstRow, 22).Text = "") _
                Or (m_kengenEdt And spdMaster.ActiveSheet.Cells(PI_FirstRow, 22).Text <> "") Then
                'コード欄
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.Editable_NoSkip)
                ' Columns 2 through 25 were first made editable, and the narrower ranges here then
                ' override that, so these calls must stay after it. Example: with edit rights but
                ' no delete rights on a saved row, column 1 and 2 are locked, 13, 17 and 22 to 25
                ' are locked, and 3 to 12, 14 to 16 and 18 to 21 stay editable.
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 22).Text <> "" Then
                    '編集時は操作不可
                    'スキップ中に更新すると古い更新内容が反映されるため
                    SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, genmCellState.UnEditable_Skip)
                End If
                '名称表示欄
                para_File001_CuCD_IDX = 13
                ' Columns 13 and 17 sit beside the 倉庫分類 and 営業担当 columns under their spanned
                ' headers. They are read-only and skipped for both new and saved rows.
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, para_File001_CuCD_IDX, PI_LastRow, para_File001_CuCD_IDX, genmCellState.UnEditable_Skip)
                para_File001_CuCD_IDX = 17
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, para_File001_CuCD_IDX, PI_LastRow, para_File001_CuCD_IDX, genmCellState.UnEditable_Skip)
                '登録日時～更新回数
                para_File001_Yubin_Idx_START = 22
                para_File001_Yubin_Idx_End = 25
                ' Columns 22 to 25 (登録日時, 更新日時, 入力担当者, 更新回数) are read-only in every editable case.
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, para_File001_Yubin_Idx_START, PI_LastRow, para_File001_Yubin_Idx_End, genmCellState.UnEditable_Skip)
            Else
                ' This range starts at column 2, so for a user without add or edit rights on the
                ' row it leaves the delete column state set above.
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.UnEditable_Skip)
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        SetSpdCellLock = rtn
    End Function

    'モードの変更
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Sets buttons F5 to F11 and related controls for PI_Mode, then stores PI_Mode in m_mode.
        ' The two *Changed cases only ever turn F5 on, and only while it is disabled, so they keep
        ' the rest of the layout set by an earlier case.
        Dim msg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    ' InitErr hides both panels and puts F5 to F11 out of use. It is also the
                    ' fallback that both panel-switch functions use after an exception.
                    pnlKobetu.Visible = False
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.ItiranInit
                    '一覧表示
                    btnF8.Text = "個別表示"
                    ' DisplayButton follows display rights, and F7 and F9 stay out of use in the
                    ' list.
                    If m_kengenHyj Then DisplayButton.Enabled = True Else DisplayButton.Enabled = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)     'ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)     'ボタン使用可能
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)     'Disabled
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)     '個別表示
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)     'Disabled
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)     'ボタン使用可能
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)    'ボタン使用可能

                    'F5が使用不可で権限があればF5を使用可能にする。
                Case MyMode.ItiranChanged
                    ' After the first change in the list, F5 becomes usable when the user holds
                    ' any of add, edit or delete rights. Later calls see it already enabled and do
                    ' nothing.
                    If btnF5.Enabled = False Then
                        If m_kengenAdd Or m_kengenEdt Or m_kengenDel Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If
                    End If

                Case MyMode.KobetuInit
                    btnF8.Text = "一覧表示"
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   'ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   'ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   'Disabled
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)     '一覧表示
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)   'Disabled
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)  'ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)   'ボタン使用可能

                ' In add mode, F5 depends on add rights and F9 stays out of use, while KobetuEdit
                ' below enables F9 when delete rights are held.
                Case MyMode.KobetuAdd
                    '権限があればF5ボタン使用可
                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)   'ボタン使用可能
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   'ボタン使用不能
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)     'ボタン使用可能
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   'Disabled
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)     '一覧表示
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)   'Disabled
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)  'ボタン使用不能
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)   'ボタン使用可能

                Case MyMode.KobetuEdit
                    'F5をDisable
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)     'ボタン使用可能
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   'Disabled
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)     '一覧表示
                    If m_kengenDel Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)     'ボタン使用可能
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)     'ボタン使用不能
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)     'ボタン使用可能
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)    'ボタン使用可能

                ' Unlike ItiranChanged, only edit rights can turn F5 on here; without them F5 is
                ' left as it is.
                Case MyMode.KobetuEditChanged
                    If btnF5.Enabled = False Then
                        If m_kengenEdt Then SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)     'ボタン使用可能
                    End If

                ' An unknown mode only prepares this message; execution still continues to the
                ' m_mode assignment after the Select.
                Case Else
                    'エラーメッセージ
                    msg = "入力パラメータが不正です。" & vbCrLf & _
                            "PI_Mode = " & CInt(PI_Mode) & _
                            "  SubChangeModeプロシージャ"
            End Select

            'モードの切り替え
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

#Region "画面遷移（独自）"

    ''' <summary>
    ''' Switches to the list panel, resets the grid to the row SpdAddRow adds, and returns 0, or
    ''' -255 after an exception, in which case the screen is put in InitErr. InitErr first disables
    ''' every button while the panel is rebuilt, and ItiranInit at the end restores the list layout.
    ''' </summary>
    Private Function ShowItiranPanel() As Integer
        Dim msg As String = ""
        Dim rtn As Integer = -255

        Try
            m_curTaisyo = enmTaisyo.Itiran

            '基本コントロール・標準ボタン
            SubChangeMode(MyMode.InitErr)

            '一覧用コントロール
            spdMaster.ActiveSheetIndex = 0
            radSearchNm.Checked = True
            txtJoken.Text = ""
            lblCurrentName.Text = ""

            ' These four list controls start hidden each time the list is shown.
            txtItiranMstCd.Visible = False : txtItiranCd.Visible = False : txtItiranStr.Visible = False : cboItiranCombo.Visible = False

            ' Clearing RowCount first means the grid holds only what SpdAddRow adds.
            spdMaster.ActiveSheet.RowCount = 0
            '１行目に初期表示
            SpdAddRow()
            ' Making column 4 active and showing it at Top/Left scrolls the grid. The second call
            ' with Nearest then scrolls only as far as needed to bring the delete column 1 into
            ' view.
            spdMaster.ActiveSheet.SetActiveCell(0, 4)
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ' -1 matches no row, so the next ShowEditor or EnterCell treats the row as changed and
            ' refreshes the current name and description.
            m_curRow = -1

            '一覧表示パネル　表示
            pnl1.Dock = DockStyle.Fill
            pnl1.Visible = True

            '個別表示パネル　非表示
            pnlKobetu.Visible = False
            pnlKobetu.Dock = DockStyle.None

            Me.ActiveControl = txtJoken

            '一覧パネル　モード変更
            SubChangeMode(MyMode.ItiranInit)

            rtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

            '例外発生時は使用不能にする
            SubChangeMode(MyMode.InitErr)
        Finally
            If msg <> "" Then MessageBox.Show(msg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ShowItiranPanel = rtn
    End Function

    ''' <summary>
    ''' Switches to the single-record panel and returns 0, or -255 after an exception with the
    ''' screen put in InitErr. The passed code is trimmed, so a value made only of spaces is treated
    ''' like an empty one and nothing is placed in txtCd.
    ''' </summary>
    Private Function ShowKobetuPanel(ByVal PI_Cd As String) As Integer
        Dim msg As String = ""
        Dim rtn As Integer = -255

        Try
            PI_Cd = Trim(PI_Cd)

            m_curTaisyo = enmTaisyo.Individual

            KobetuInitContorl()

            ' KanaNameInput is wrapped as the ReadingStringOutput for txtNm1 through ImeComp.
            ImeComp.SetReadingStringOutput(txtNm1, New GrapeCity.Win.Editors.ReadingStringOutput(KanaNameInput))

            '一覧表示パネル　非表示
            pnl1.Visible = False
            pnl1.Dock = DockStyle.None

            '個別表示パネル　表示
            pnlKobetu.Dock = DockStyle.Fill
            pnlKobetu.Visible = True

            '個別パネル　モード変更
            Me.ActiveControl = txtCd
            ' Focus is placed on txtCd before the mode change, because SelectNextControl below
            ' must start from txtCd when a code is passed.
            SubChangeMode(MyMode.KobetuInit)

            '元画面から渡されるコード値を表示・セットする
            If PI_Cd <> "" Then
                txtCd.Text = PI_Cd
                'コード欄から次のコントロールへ移動して項目にデータをセットする
                Me.SelectNextControl(txtCd, True, True, True, True)
            End If
            rtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

            '例外発生時は使用不能にする
            SubChangeMode(MyMode.InitErr)
        Finally
            If msg <> "" Then MessageBox.Show(msg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ShowKobetuPanel = rtn
    End Function

    ''' <summary>
    ''' This button is only enabled with display rights, as set in the ItiranInit case.
    ''' </summary>
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles DisplayButton.Click
        FncShowItiran()
    End Sub

    Private Sub txtItiranCd_DoubleClick(sender As Object, e As EventArgs) Handles txtItiranCd.DoubleClick
        SubF8Syori()
    End Sub

#End Region

#Region "スプレッドイベント"
    ''' <summary>
    ''' Only a double click on the code column 2 runs SubF8Syori, the same routine used when
    ''' txtItiranCd is double-clicked.
    ''' </summary>
    Private Sub spdMaster_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMaster.CellDoubleClick
        If e.Column = 2 Then SubF8Syori()
    End Sub

    Private Sub spdMaster_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        ' The row background is set first; ItiranChanged then makes F5 usable if the user has
        ' rights.
        Call SetLineBackColor(e.Row)        '背景色の設定（変更・追加行・削除を考慮）
        SubChangeMode(MyMode.ItiranChanged)
    End Sub

    '列幅変更（エディタの再調整）
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    '行高さ変更（エディタの再調整）
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' When the grid gains focus without a MouseDown just before, focus passes straight on to the
    ''' visible, enabled overlay editor; after a click the grid keeps focus. The flag is cleared
    ''' either way, so the next entry is judged afresh.
    ''' </summary>
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing AndAlso m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
                Me.ActiveControl = m_curEditor
            End If
        End If
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
        ' ShowEditor already stores e.Row in m_curRow when the row is in range, so this call only
        ' runs when ShowEditor left before that update.
        If m_curRow <> e.Row Then SetCurrentName(e.Row)
    End Sub

    '入力時エンター操作
    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        ' The editor is hidden on every cell exit, and EnterCell brings it back through
        ' ShowEditor.
        HideEditor(True)
    End Sub

    'スプレッドスクロール（横）
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If m_curEditor Is Nothing Then Exit Sub       ' エディタが登録されていない場合は処理をしない。
        If m_curCol < spdMaster.ActiveSheet.FrozenColumnCount Then Exit Sub ' 固定列にエディタがある場合は処理をしない。

        ' Horizontal scrolling moves the cell under the editor, so its bounds are recomputed.
        ' ResizeEditor hides the editor if the cell has scrolled off.
        ResizeEditor()
    End Sub
    'マウスクリックでセルを選択した時はフラグをON、それ以外はOFFにする
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub
    'スプレッドスクロール（縦）
    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor Is Nothing Then Exit Sub       ' エディタが登録されていない場合は処理をしない。

        If m_curRow < spdMaster.ActiveSheet.FrozenRowCount Then Exit Sub ' 固定行にエディタがある場合は処理をしない。

        ' Vertical counterpart of LeftChange, skipped for frozen rows because they do not scroll.
        ResizeEditor()
    End Sub

#End Region

#Region "エディタ関連の処理（一覧に固有）"
    ''' <summary>
    ''' Shows the overlay editor for cell (PI_Row, PI_Col) and makes it the active control.
    ''' Out-of-range coordinates return at once, but because that return is inside Try, Finally
    ''' still runs and focuses whatever editor m_curEditor held before, or the grid.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim msg As String = ""
        Dim area As Rectangle

        Try
            ' 指定行列が存在しない場合は、処理終了
            If PI_Row < 0 Or _
                spdMaster.ActiveSheet.RowCount <= PI_Row Or _
                PI_Col < 0 Or _
                spdMaster.ActiveSheet.ColumnCount <= PI_Col Then

                Exit Sub

            End If

            '行が変わる際に名前を表示
            If m_curRow <> PI_Row Then SetCurrentName(PI_Row)

            '列・行が変わっていれば位置を保持して説明を表示
            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                ' The position is stored before any permission check, so m_curRow and m_curCol
                ' follow the active cell even when no editor is shown.
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            '現在のエディタ
            m_curEditor = Nothing
            '選択されているセル位置にフォーカスを戻す
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            '新規入力時は権限があればコード欄エディット可能に
            '更新時は権限があればコード欄以外をエディット可能に
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                ' A row with an empty m_trkCol (column 22) is unsaved and needs add rights. A
                ' saved row needs edit rights and never gets an editor in the code column.
                ' m_curEditor was cleared above, so each Exit Sub here leaves it Nothing and
                ' Finally focuses the grid itself.
                If Not m_kengenAdd Then Exit Sub
            Else
                If Not m_kengenEdt Then Exit Sub
                If PI_Col = m_cdCol Then Exit Sub
            End If

            SetEditor()

            ' When SetEditor leaves m_curEditor Nothing, the cell gets no editor and the grid
            ' keeps focus.
            If m_curEditor Is Nothing Then Exit Sub

            ' Combo editors are not given the cell text; every other editor starts with the cell's
            ' displayed Text.
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox = False Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            area = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)

            ' The editor is inset 2 pixels on each side. A cell rectangle at Left 100 and Top 40,
            ' 80 wide and 20 high, gives an editor at Left 102 and Top 42, 76 wide and 16 high.
            m_curEditor.Top = area.Top + 2
            m_curEditor.Left = area.Left + 2
            m_curEditor.Width = area.Width - 4
            m_curEditor.Height = area.Height - 4
            m_curEditor.Show()

        Catch ex As Exception
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub

    '列幅変更・行高さ変更・スプレッドスクロール時にエディタのサイズ調整を行う
    Private Sub ResizeEditor()
        ' Repositions the overlay for m_curRow and m_curCol after a scroll or size change, and has
        ' no exception handler of its own. A rectangle with Left or Top at zero or below is
        ' treated as off screen and hides the editor. With no editor it calls ShowEditor, which
        ' repeats the permission checks. Otherwise it applies the same 2-pixel inset as
        ' ShowEditor.
        Dim area As Rectangle

        area = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)

        If area.Left <= 0 Or area.Top <= 0 Then
            HideEditor(True)
        ElseIf m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
        Else
            m_curEditor.Top = area.Top + 2
            m_curEditor.Left = area.Left + 2
            m_curEditor.Width = area.Width - 4
            m_curEditor.Height = area.Height - 4
        End If
    End Sub
#End Region

End Class
