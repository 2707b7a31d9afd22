' Runs the price-entry form's lifecycle and lets users edit grid cells through separate editor
' controls laid over the spdMeisai grid. On load the form restores its window state and geometry
' from an ini section named after the form and enters Init mode through SubChangeMode. On closing
' it saves the same values back. For the grid, EnterCell calls ShowEditor, which uses SetEditor to
' choose an editor control for the column, copies in the cell value and places the control over
' the cell; LeaveCell calls HideEditor, which writes the value back and releases the control. All
' of these share m_curRow, m_curCol and m_curEditor, and m_SpdMouseDownFlg decides whether
' entering the grid passes focus to the editor.
Option Explicit On

Imports MiteRio.FK01
Imports MiteRio.Com05
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Imports System.ComponentModel
Imports MiteRio.FK02


Partial Public Class FRM_M54_001
    Inherits FRM_COM01_001

#Region " 変数定義 "
    ''スタイル名

#End Region


    ''-------------------------------------------------------------------------------
    ''機能      : フォームロード時の処理
    ''
    ''返り値    : なし
    ''-------------------------------------------------------------------------------
    Private Sub FRM_M54_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Finally shows strMsg only when it is not empty, so any text left there by the calls
        ' below or by the Catch is reported once, and a silent early exit shows nothing.
        Dim strMsg As String = ""
        Dim strWk As String = ""
        Try
            ''--------------------------------------
            ''メニュー経由のログなのでログ書き込み不要、アクティブにするだけ
            ''------------------------------------------
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                ' A negative result skips every later step, including SubChangeMode(MyMode.Init),
                ' so the form keeps its designer state.
                Exit Try
            End If

            ''ショートカットキーの登録
            SetShortcuts(Me, Me.GcShortcut1,
                {"txtItiranMstCd", "txtItiranNum", "txtItiranStr", "txtTokskCd",
                            "txtItiranRate"}, True)


            ''画面の位置、大きさを復元(ワークエリアを超えない)

            ''サイズ・位置


            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0 And
                strWk <> "" Then
                ' The closing handler saves WindowState with CStr, which gives the enum's number,
                ' and CType of the enum to String gives the same text, so a saved maximized state
                ' matches here.
                If strWk = CType(FormWindowState.Maximized, String) Then
                    ''最大化
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWk <> CType(FormWindowState.Minimized, String) Then

                    ' Size and position are read only when the saved state is neither maximized
                    ' nor minimized. Each key is applied on its own, so a missing or empty key
                    ' leaves that value at its default. Non-numeric text makes CType throw, and
                    ' the Catch reports it.
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0 And
                        strWk <> "" Then
                        Me.Width = CType(strWk, Integer)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0 And
                        strWk <> "" Then
                        Me.Height = CType(strWk, Integer)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0 And
                        strWk <> "" Then
                        Me.Top = CType(strWk, Integer)
                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0 And
                        strWk <> "" Then
                        Me.Left = CType(strWk, Integer)
                    End If
                Else
                    ''最小化なので標準で表示する
                End If
            End If

            ''画面の初期化
            SubChangeMode(MyMode.Init)


        Catch ex As Exception
            ' Frame 0 is this method, so the message adds this class name and method name after
            ' the exception text.
            Dim st As New StackTrace()
            Dim sf1 As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                sf1.GetMethod().ReflectedType.ToString & vbCrLf & sf1.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''-------------------------------------------------------------------------------
    ''機能      : フォームのクロージング処理。終了確認メッセージ
    ''
    ''返り値    : なし
    ''-------------------------------------------------------------------------------
    Private Sub FRM_M32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The confirmation appears only while btnF5 is enabled; otherwise the form closes at once.
        ' Button2 is the default, so pressing Enter answers No.
        If btnF5.Enabled Then
            If MessageBox.Show("終了してよろしいですか？", "得意先別商品単価登録", MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                ' The message box has taken focus, so the overlay editor is shown again on the
                ' current cell. When no cell is current yet (m_curRow < 0), row 0 column 2 is
                ' used, and ShowEditor ignores that if the sheet has no rows.
                e.Cancel = True ''終了しない

                ''現在のエディターに再設定
                If m_curRow < 0 Then
                    ShowEditor(0, 2)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If

                Exit Sub ''終了しない
            End If
        End If


        ' The log entry and the saved settings below are written only on paths where the close
        ' goes ahead.
        FK01.FK01_WriteOpeLog("終了", "")

        ''画面状態を保存し、終了
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))


        ' Width, height, top and left are saved even when the form is maximized or minimized, but
        ' on load they are read back only for a normal state.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub



    ''-------------------------------------------------------------------------------
    ''機能      : スプレッドの初期設定
    ''
    ''返り値    : 0=正常、0以外=異常
    ''-------------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer
        ''戻り値
        Dim intRtn As Integer = -255
        ''作業用
        Dim strMsg As String = ""
        ' intRtn stays -255 unless every step finishes. Each failing style builder leaves its text
        ' in strMsg, and Finally shows it.
        Try
            spdMeisai.TabStripPolicy = TabStripPolicy.Always

            SetFocusIndicator(spdMeisai)

            ChangeInputmap(spdMeisai)


            ''100722 選択モード、参照形式を変更
            spdMeisai.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            ' R1C1 references, no block selection and single-cell selection keep one active cell,
            ' which the overlay editor follows.
            spdMeisai.ActiveSheet.ReferenceStyle = ReferenceStyle.R1C1
            With spdMeisai.ActiveSheet.Models.Selection
                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell
            End With


            spdMeisai.ActiveSheet.OperationMode = OperationMode.Normal

            ''ネームドスタイルの作成
            ''非表示 スタイル = チェックボックス
            If AddNamedStyle_CheckBox(spdMeisai, C_STYLENAME_DELCHK, strMsg, False,
                                      CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                ' A non-zero result from any style builder exits before the later styles and the
                ' column setup, so the function returns -255.
                Exit Try
            End If

            ''文字列
            If AddNamedStyle_Text(spdMeisai, C_STYLENAME_TEXT, strMsg, 255, True,
                                  CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            ''単価
            If AddNamedStyle_Currency(spdMeisai, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP,
                                      0, 999999999, True, strMsg, True, True, True,
                                      CellHorizontalAlignment.Right, CellVerticalAlignment.Center,
                                      CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            ''掛率
            If AddNamedStyle_Currency(spdMeisai, C_STYLENAME_RATE, 0,
                                      0, 999, True, strMsg, True, True, True,
                                      CellHorizontalAlignment.Right, CellVerticalAlignment.Center,
                                      CellType.LeadingZero.Yes) <> 0 Then
                ' The rate style has no decimals and a range of 0 to 999. Both price styles use
                ' gKetaTANKA_SYOSU_DISP decimals and a range of 0 to 999999999.
                Exit Try
            End If

            ''外税単価
            If AddNamedStyle_Currency(spdMeisai, C_STYLENAME_GAI_TANKA, gKetaTANKA_SYOSU_DISP,
                                      0, 999999999, True, strMsg, True, True, True,
                                      CellHorizontalAlignment.Right, CellVerticalAlignment.Center,
                                      CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If


            With spdMeisai.ActiveSheet
                .ColumnHeader.Cells(0, 4).Text = gstrKIKAKU_TITLE
                ' The column count is fixed at 17, and RowCount 0 empties the sheet. Hidden
                ' columns still hold data, such as the Cnter text read in SetSpdCellLock.
                .ColumnCount = 17
                .RowCount = 0
                ''隠し項目
                .Columns(enmCol.HenkoFlg).Visible = False
                .Columns(enmCol.TaniNm).Visible = False
                .Columns(enmCol.KazeiUriCd).Visible = False

                ' Cnter is hidden, but its text "-1" decides in SetSpdCellLock whether column 2
                ' stays editable.
                .Columns(enmCol.Cnter).Visible = False

            End With

            intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf1 As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                sf1.GetMethod().ReflectedType.ToString & vbCrLf & sf1.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function


    ''-------------------------------------------------------------------------------
    ''機能      : 明細行の設定を行う
    ''
    ''返り値    : 0=正常、0以外=異常
    ''-------------------------------------------------------------------------------
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim intColIdxStart As Integer
        Dim intColIdxEnd As Integer

        Dim intRtn As Integer = -255


        ' The SetCellState calls run in order, and a later call overrides an earlier one where
        ' their columns overlap. For example, column 8 is set editable, then uneditable by the
        ' 3–10 call, then editable again by the last call. Columns 11 and 14 onward keep
        ' Editable_NoSkip.
        Try
            ''■■■ 初期化 ■■■
            PO_ErrMsg = ""

            ''■■■     明細部    ■■■
            ''最初の行から最後の行に対して処理を行う(過去のデータを全てリセット兼用)
            With spdMeisai
                ''○②種別
                SetCellState(.ActiveSheet, PI_FirstRow, 1,
                            PI_LastRow, 1, genmCellState.Editable_Skip)

                ' After SetCellState, column 1 is also unlocked directly on the sheet for the
                ' whole row range.
                spdMeisai.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False


                ''商品コード以降を編集可状態にする
                SetCellState(.ActiveSheet, PI_FirstRow, 2,
                            PI_LastRow, .ActiveSheet.ColumnCount - 1, genmCellState.Editable_NoSkip)

                ''全商品で登録の場合、商品コード以降は変更不可
                If m_allHin Then
                    ' When m_allHin is set, column 2 is locked for every row in the range,
                    ' whatever the Cnter value.
                    SetCellState(.ActiveSheet, PI_FirstRow, 2,
                                PI_LastRow, 2, genmCellState.UnEditable_Skip)
                    ''個別の商品が登録されている場合、商品コードは変更不可
                ElseIf .ActiveSheet.Cells(PI_FirstRow, enmCol.Cnter).Text <> "-1" Then
                    ' Only PI_FirstRow's Cnter is checked, and its result is applied to column 2
                    ' across the whole range. Any text other than "-1", including an empty cell,
                    ' locks the column.
                    SetCellState(.ActiveSheet, PI_FirstRow, 2,
                                PI_LastRow, 2, genmCellState.UnEditable_Skip)

                End If
            End With


            With spdMeisai
                ''○③商品コードの次 ～ 名称
                intColIdxStart = 3
                intColIdxEnd = 10

                SetCellState(.ActiveSheet, PI_FirstRow, intColIdxStart,
                             PI_LastRow, intColIdxEnd, genmCellState.UnEditable_Skip)


                ''○⑮外形
                intColIdxStart = 12
                intColIdxEnd = 13
                SetCellState(.ActiveSheet, PI_FirstRow, intColIdxStart,
                             PI_LastRow, intColIdxEnd, genmCellState.UnEditable_Skip)

                ''○⑯掛率
                SetCellState(.ActiveSheet, PI_FirstRow, 8,
                            PI_LastRow, 8, genmCellState.Editable_NoSkip)
            End With

            ' Unlike the other methods here, errors go back through PO_ErrMsg and are not shown,
            ' so the caller must check the return value and display the text.
            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf1 As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf1.GetMethod().ReflectedType.ToString & vbCrLf & sf1.GetMethod().Name
        End Try

        Return intRtn

    End Function

    ''-------------------------------------------------------------------------------
    ''機能      : 入力可能コントロールの状態制御を行う
    ''
    ''返り値    : なし
    ''-------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""

        Try
            ' InitErr hides pnl1 and switches F5 to F11 out of use, so nothing on the form can
            ' act.
            Select Case (PI_Mode)
                Case MyMode.InitErr
                    Me.pnl1.Visible = False ''コントロールは使用不可にする
                    ''表示ボタンの制御
                    ''(使用不可のみ OutOfUse に統一している）
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) ''実行
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Init shows only the key area, unlocks its inputs, allows only F10 and puts focus
                ' on txtTokskCd.
                Case MyMode.Init
                    ''初期状態

                    ''キー入力部を表示
                    grpKey.Visible = True
                    ''明細部を非表示
                    grpMeisai.Visible = False

                    ''コントロールの入力制御を行う
                    txtTokskCd.ReadOnly = False
                    cboSortOrder.ReadOnly = False
                    cboTnkFl.ReadOnly = False
                    chkUseKakeRate.Enabled = True
                    chkAllHin.Enabled = True
                    btnKakutei.Enabled = True

                    ''表示ボタンの制御
                    ''(使用不可のみ OutOfUse に統一している）
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) ''実行
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ''フォーカス設定
                    Me.ActiveControl = txtTokskCd

                ' Kakutei locks the key inputs and btnKakutei so they can't change while the
                ' detail is edited, and it allows only F5, F6 and F10.
                Case MyMode.Kakutei
                    ''表示ボタンの制御
                    ''(使用不可のみ OutOfUse に統一している）
                    txtTokskCd.ReadOnly = True
                    cboSortOrder.ReadOnly = True
                    cboTnkFl.ReadOnly = True
                    chkUseKakeRate.Enabled = False
                    chkAllHin.Enabled = False
                    btnKakutei.Enabled = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse) ''実行
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' An unknown mode only produces a message; execution then continues, and m_mode is
                ' still set to the value passed in.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf &
                        "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            ''モードは変更したものを保持しておく
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf1 As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                sf1.GetMethod().ReflectedType.ToString & vbCrLf & sf1.GetMethod().Name
        Finally
            ''エラーメッセージの表示等
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    Private Sub spdMeisai_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spdMeisai.ButtonClicked
        SetLineBackColor(e.Row)
    End Sub

    ''' <summary>
    ''' Changing a column width or row height moves the cell, so the overlay editor is resized to
    ''' the new rectangle.
    ''' </summary>
    Private Sub spdMeisai_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spdMeisai.ColumnWidthChanged
        ResizeEditor()
    End Sub

    Private Sub spdMeisai_RowHeightChanged(sender As Object, e As RowHeightChangedEventArgs) Handles spdMeisai.RowHeightChanged
        ResizeEditor()
    End Sub

    ''--------------------------------------
    ''        ○ｽﾌﾟﾚｯﾄﾞにﾌｫｰｶｽ
    ''            前の行と列をｱｸﾃｨﾌﾞにする
    ''--------------------------------------
    Private Sub spdMeisai_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMeisai.Enter
        ' MouseDown sets the flag just before a click moves focus to the grid. Only entry without
        ' a click, such as tabbing in, passes focus on to a visible, enabled editor. The flag is
        ' then cleared for the next entry.
        If Not m_SpdMouseDownFlg Then
            If Not m_curEditor Is Nothing Then
                If m_curEditor.Visible Then
                    If m_curEditor.Enabled Then

                        ''フォーカス設定
                        Me.ActiveControl = m_curEditor
                    End If
                End If
            End If
        End If
        m_SpdMouseDownFlg = False

        ShowSetumei(m_curRow, m_curCol) ''説明文設定

    End Sub
    ''' <summary>
    ''' Clearing the flag here means that once a click has moved to another cell, the flag no longer
    ''' holds back focus from that cell's editor.
    ''' </summary>
    Private Sub spdMeisai_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spdMeisai.EnterCell

        ''m_mouseDownFlg より先に実行する
        m_SpdMouseDownFlg = False

        ''ｴﾃﾞｨﾀを表示する
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMeisai_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMeisai.KeyDown
        ''ファンクションキー
        FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' HideEditor commits and releases the current editor before the next cell's EnterCell chooses
    ''' a new one.
    ''' </summary>
    Private Sub spdMeisai_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spdMeisai.LeaveCell
        m_SpdMouseDownFlg = False

        ''エディタを確定して隠す。
        HideEditor()
    End Sub

    ''' <summary>
    ''' Frozen columns don't move on horizontal scrolling, so the editor is resized only when it
    ''' sits on a scrolling column.
    ''' </summary>
    Private Sub spdMeisai_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spdMeisai.LeftChange
        ''スプレッドの表示がスクロールされたらエディタのサイズを見直す
        If Not m_curEditor Is Nothing Then
            If m_curCol >= spdMeisai.ActiveSheet.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    Private Sub spdMeisai_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMeisai.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' Likewise, vertical scrolling moves only rows past FrozenRowCount, so only an editor on such
    ''' a row needs resizing.
    ''' </summary>
    Private Sub spdMeisai_TopChange(sender As Object, e As TopChangeEventArgs) Handles spdMeisai.TopChange
        ''スプレッドの表示がスクロールされたらエディタのサイズを見直す
        If Not m_curEditor Is Nothing Then
            If m_curRow >= spdMeisai.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    ''--------------------------------------------------------------------------------
    ''機能  : 現在の行のエディタを指定したセルに移動して表示する
    ''
    ''引数  : PI_Row  (I)現在の行
    ''        PI_Col  (I)現在の列
    ''
    ''返り値: なし
    ''--------------------------------------------------------------------------------
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strMsg As String = ""

        ' A row or column outside the sheet exits early, including any call while RowCount is 0.
        ' m_curEditor then keeps its earlier value, and Finally focuses it or the grid.
        Try
            ''行数がゼロの時、または、ポインタがない時
            If PI_Row < 0 Or spdMeisai.ActiveSheet.RowCount <= PI_Row Or
                PI_Col < 0 Or spdMeisai.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Try
            End If

            '説明文設定
            If m_curCol = PI_Col And m_curRow = PI_Row Then
                ''何しない
            Else
                ' m_curRow and m_curCol are updated before SetEditor, which reads them, and the
                ' description is refreshed only when the cell changes.
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' The editor is cleared so that only SetEditor's choice counts; when it chooses
            ' nothing, the method exits before any positioning.
            m_curEditor = Nothing

            ' The cell is made active and scrolled into view before its rectangle is measured,
            ' because a cell out of view gives an empty rectangle.
            spdMeisai.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMeisai.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            Call SetEditor()

            ''エディタが存在しない場合は処理終了
            If m_curEditor Is Nothing Then
                Exit Try
            End If


            ''コンボボックスの場合には値の設定は行わない
            If TypeOf m_curEditor Is GcComboBox Then
            ElseIf TypeOf m_curEditor Is GcNumber Then
                ' CDec turns an empty cell (Nothing) into 0, while non-numeric text throws and is
                ' reported by the Catch.
                CType(m_curEditor, GcNumber).Value = _
                    CDec(spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            Else
                m_curEditor.Text = spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            ''エディタの位置を移動(スプレッドでセルが不可視の時には(0,0,0,0)が返ってくるので注意)
            Dim r As Rectangle = SpdComm.GetCellRectangle(Me.spdMeisai, Me.spdMeisai.ActiveSheet, PI_Row, PI_Col)
            ' The editor is inset 4 pixels but shrunk only by 4, so its right and bottom edges
            ' meet the cell's. For example, a cell at (100,40) sized 80×20 gives an editor at
            ' (104,44) sized 76×16.
            m_curEditor.Top = r.Top + 4
            m_curEditor.Left = r.Left + 4
            m_curEditor.Width = r.Width - 4
            m_curEditor.Height = r.Height - 4

            ''エディタを表示してフォーカスを設定
            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf1 As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                sf1.GetMethod().ReflectedType.ToString & vbCrLf & sf1.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMeisai
            End If
        End Try
    End Sub

    ''-------------------------------------------------------------------------------
    ''機能  : エディタのサイズを見直す
    ''
    ''引数  : なし
    ''
    ''返り値: なし
    ''-------------------------------------------------------------------------------
    Private Sub ResizeEditor()
        ''エディタの位置を移動(スプレッドでセルが不可視の時には(0,0,0,0)が返ってくるので注意)    
        Dim r As Rectangle = SpdComm.GetCellRectangle(Me.spdMeisai, Me.spdMeisai.ActiveSheet, m_curRow, m_curCol)
        ' A left or top of zero or less is taken to mean the cell is out of view, so the editor is
        ' committed and hidden. A cell flush with the grid's left or top edge is hidden the same
        ' way.
        If r.Left <= 0 Or r.Top <= 0 Then
            HideEditor()
        Else
            ' After a scroll has hidden the editor, bringing the cell back into view rebuilds it
            ' through ShowEditor.
            If m_curEditor Is Nothing Then
                ShowEditor(m_curRow, m_curCol)
            Else
                m_curEditor.Top = r.Top + 4
                m_curEditor.Left = r.Left + 4
                m_curEditor.Width = r.Width - 4
                m_curEditor.Height = r.Height - 4
            End If
        End If
    End Sub

    ''-------------------------------------------------------------------------------
    ''機能  : 現在の行に対して設定可能なエディタを設定する
    ''
    ''引数  : なし
    ''
    ''返り値: なし
    ''-------------------------------------------------------------------------------
    Private Sub SetEditor()
        ''編集不可セルなら終了
        If SpdComm.GetCellState_Editable(Me.spdMeisai.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        ' txtItiranNum is shared by two columns, so its range and format are set again each time
        ' it is chosen. Any column not listed, including editable column 1, gets no editor.
        Select Case m_curCol
            Case enmCol.HinCd
                m_curEditor = txtItiranMstCd

            Case enmCol.UriTnkNuki
                m_curEditor = txtItiranNum
                ''数値エディタの属性を切り替える
                If MDL_M54_Main.m_clsToksk.myData.TUKA_CD = "JPY" Then
                    With txtItiranNum
                        .orgMaxValue = 999999999
                        .orgMinValue = 0
                        ''数値フォーマットを設定
                        Call .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                    End With
                    m_curEditor = txtItiranNum
                Else
                    With txtItiranNum
                        .orgMaxValue = 999999999
                        .orgMinValue = 0
                        ''数値フォーマットを設定
                        Call .SetInputFields(9, m_typTuka.TANKA_KETA, "")
                    End With
                    m_curEditor = txtItiranNum
                End If

            ' This column always uses gKetaTANKA_SYOSU_DISP, whatever the currency code.
            Case enmCol.UriTnkKomi
                With txtItiranNum
                    .orgMaxValue = 999999999
                    .orgMinValue = 0
                    ''数値フォーマットを設定
                    Call .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                End With
                m_curEditor = txtItiranNum
            Case enmCol.KakeRate
                m_curEditor = txtItiranRate
            Case Else
                m_curEditor = Nothing
        End Select
    End Sub

    ''-------------------------------------------------------------------------------
    ''機能  : エディタを表示後フォーカスを設定し、スプレッドに値を反映し非表示にする
    ''
    ''引数  : PI_SpdFocus=True  (I)エディタを隠した後スプレッドにフォーカスを設定する
    ''                   False           エディタを隠した後スプレッドにフォーカスを設定しない
    ''
    ''返り値: なし
    ''-------------------------------------------------------------------------------
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim strMsg As String = ""

        Try
            ' With no editor shown there is nothing to commit, so the call returns without
            ' touching focus.
            If m_curEditor Is Nothing Then Exit Try

            ''エディタの値をスプレッドに反映する
            CellUpdateFromEditor()

            ''直接「m_curEditor.Focus()」をするとちらつくので「Me.ActiveControl = spdMeisai」とする
            Me.ActiveControl = spdMeisai
            ' Focus moves to the grid before the focused editor is hidden, so focus doesn't jump
            ' to another control.
            m_curEditor.Hide()
            If PI_SpdFocus Then
                ''直接「spdMeisai.Focus()」をするとちらつくので「Me.ActiveControl = spdMeisai」とする
                Me.ActiveControl = spdMeisai
            End If
            ' Releasing the editor means a later ResizeEditor on a visible cell rebuilds it
            ' through ShowEditor.
            m_curEditor = Nothing

            Exit Try
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf1 As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                sf1.GetMethod().ReflectedType.ToString & vbCrLf & sf1.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
