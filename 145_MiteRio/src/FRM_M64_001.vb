Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Public Class FRM_M64_001
    Inherits FRM_COM01_001

#Region "定数"

    '----------------------------------------------------------------------
    '   画面内定数(Enum)
    '----------------------------------------------------------------------
    ''' <summary>
    ''' 列定数
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmCol
        HenkoFlg = 0                        '0:変更フラグ
        Cd                                  '1:コード
        Rm                                  '2:名称
        StKaznYmd                           '3:買掛残高日
        StKaznKin                           '4:買掛残高
        StMiznKin                           '5:未払残高
        StMaznYmd                           '6:前払残高日
        StMaznKin                           '7:前払残高
        StShznYmd                           '8:支払残高日
        StShznKin                           '9:支払残高
        SimeType                            '10:締切形式
        SimeBi_1                            '11:締日第１
        SimeBi_2                            '12:締日第２
        SimeBi_3                            '13:締日第３
        Cnter                               '14:更新カウンタ
    End Enum

    '----------------------------------------------------------------------
    '   画面内定数(Const)
    '----------------------------------------------------------------------
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

#End Region

#If False Then
-------------------------------
　　画面モードオブジェクト
-------------------------------
#End If
    ''' <summary>
    ''' モード
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        InitErr = 0                 '初期表示エラー
        Init = 1                    '初期表示完了
        Kakutei = 2                 '確定
        KakuteiChangeed = 3         '確定後変更あり
    End Enum

#If False Then
-------------------------------
　　メンバー変数
-------------------------------
#End If
    Private m_curRow As Integer
    Private m_curCol As Integer
    Private m_curEditor As Control
    Private m_SpdMouseDownFlg As Boolean = False

    Private m_mode As MyMode

#If False Then
-------------------------------
　　画面制御関数
-------------------------------
#End If
    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()

        Dim strErrMsg As String = ""
        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.m_curEditor = Nothing

            '画面制御

            Me.pnl1.SendToBack()
            Me.pnlSetumei.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            Me.pnl1.Dock = DockStyle.Fill
            Me.pnlItiran.Dock = DockStyle.Fill
            Me.spdMaster.Dock = DockStyle.Fill

            'SPREADの初期処理
            If SetSpdDefine() <> 0 Then
                Exit Try
            End If

            'Com.Masterの定義
            MDL_M64_Main.m_clsSirsk = New CLS_M42_Sirsk(FK01.gcnnMain)

            '支払先
            Me.txtDummy.Visible = False

            '一覧初期設定
            Me.txtItiranNum.Visible = False
            Me.txtItiranDate.Visible = False

            '項目設定
            Me.txtSihskCdFrom.Text = ""
            Me.txtSihskCdFrom.CdCheck()
            Me.txtSihskCdTo.Text = ""
            Me.txtSihskCdTo.CdCheck()

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 画面ロード(初期表示)処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_M64_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""
        Dim strIniVal As String = ""

        Try
            'アクティブページの更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Exit Try '失敗
            End If

            'ショートカットキーの設定
            CtlDef.SetShortcuts(Me,
                                Me.GcShortcut1,
                                New String() {"txtItiranNum",
                                              "txtItiranDate"},
                                True)

            '前回画面終了時の状態を復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strIniVal) = 0 And strIniVal <> "" Then
                If strIniVal = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized

                ElseIf strIniVal = FormWindowState.Minimized Then
                    '---ミニマイズを考慮する場合
                    '標準の状態を復元

                Else
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Width = CInt(strIniVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Height = CInt(strIniVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Top = CInt(strIniVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Left = CInt(strIniVal)
                    End If
                End If
            End If

            '最終処理
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            SubChangeMode(MyMode.InitErr)

            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 画面の終了処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_M64_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        '画面を閉じるか確認
        If Me.btnF5.Enabled = True Then
            If MessageBox.Show("終了してよろしいですか？",
                               "支払先残高登録",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question,
                               MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                If Me.m_curRow < 0 Then
                    Call ShowEditor(0, 1)
                Else
                    Call ShowEditor(Me.m_curRow, Me.m_curCol)
                End If
                Exit Sub
            End If
        End If

        Call FK01.FK01_WriteOpeLog("終了", "")

        '画面項目状態を保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState).ToString)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width.ToString)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height.ToString)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top.ToString)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left.ToString)

    End Sub

    ''' <summary>
    ''' 画面のキー制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_M64_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled = True Then
            Select Case e.KeyCode
                Case Keys.F1    '表示
                    e.Handled = True
                    Call btnHyoji_Click(Nothing, Nothing)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' 一覧のSPREAD定義
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer

        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            With Me.spdMaster

                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
                SpdComm.SetFocusIndicator(Me.spdMaster)
                SpdComm.ChangeInputmap(Me.spdMaster)         'テンキーを解禁
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

                With .ActiveSheet

                    .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1     'セル番地をR1C1形式で表示

                    Dim selection As FarPoint.Win.Spread.Model.ISheetSelectionModel = .Models.Selection
                    selection.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    selection.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

                    '入力モード（キー移動）
                    .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                End With

            End With

            '文字
            If SpdComm.AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '数値
            If SpdComm.AddNamedStyle_Currency(Me.spdMaster,
                                              C_STYLENAME_INTEGER,
                                              0,
                                              -99999999999.0#,
                                              99999999999.0#,
                                              True,
                                              strErrMsg,
                                              True,
                                              True,
                                              True,
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                              FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                              FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            '表示列の設定
            With Me.spdMaster.ActiveSheet

                .ColumnCount = 15                       'スペース確保

                .RowCount = 0

                .Columns(enmCol.HenkoFlg).Visible = False                           '0:変更フラグ
                .Columns(enmCol.Cnter).Visible = False                              '14:更新カウンタ

                '未払残高
                If FK01.gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                    .Columns(enmCol.StMiznKin).Visible = False
                End If

            End With

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 更新、キャンセル処理用のセルロック制御処理
    ''' </summary>
    ''' <param name="PI_FirstRow">対象サーチ開始行</param>
    ''' <param name="PI_LastRow">対象サーチ終了行</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(PI_FirstRow As Integer, PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim intTarRow, intTarCol As Integer

        Try

            PO_ErrMsg = ""

            '入力可
            SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, Me.spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

            '入力不可
            intTarCol = 1 : intTarRow = 2
            SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, intTarCol, PI_LastRow, intTarRow, SpdComm.genmCellState.UnEditable_Skip)
            intTarCol = 10 : intTarRow = 13
            SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, intTarCol, PI_LastRow, intTarRow, SpdComm.genmCellState.UnEditable_Skip)

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
        End Try

        SetSpdCellLock = intRtn

    End Function

    ''' <summary>
    ''' 画面の入力項目表示を変更する
    ''' </summary>
    ''' <param name="PI_Mode">変更後のモード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode

                Case MyMode.InitErr     '初期表示エラー（エラー時操作は終了ボタンのみ）


                    '非表示・使用不可
                    Me.pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   '登録
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   '取消
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   'ｲﾝﾎﾟｰﾄ
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)   'ﾊﾟﾀｰﾝ差し込み
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)   '他ソートキー
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)   '出力
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   'ﾍﾙﾌﾟ

                Case MyMode.Init        '初期表示完了時（入力項目選択）

                    '表示・使用可能
                    Me.pnl1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   '登録
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   '取消
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)     'ｲﾝﾎﾟｰﾄ
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)   'ﾊﾟﾀｰﾝ差し込み
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)   '他ソートキー
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)     '出力
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   'ﾍﾙﾌﾟ

                    Me.ActiveControl = Me.txtSihskCdFrom

                Case MyMode.Kakutei           '確定状態

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   '登録
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)   '取消
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   'ｲﾝﾎﾟｰﾄ
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)   'ﾊﾟﾀｰﾝ差し込み
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)   '他ソートキー
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)   '出力
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   'ﾍﾙﾌﾟ

                Case MyMode.KakuteiChangeed   '確定後に変更あり

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)   '登録

                Case Else
                    strErrMsg = "入力パラメータが不正です。PI_Mode = " & PI_Mode
            End Select

            'モードの保存
            Me.m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#If False Then
-------------------------------
　　画面制御クリック系ID
-------------------------------
#End If
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnHyoji.Click
        Call FncShowItiran()
    End Sub

    Private Sub txtItiranCd_DoubleClick(sender As Object, e As EventArgs)
        Call SubF8Syori()
    End Sub


#If False Then
-------------------------------
　　一覧のキーイベント制御
-------------------------------
#End If
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        Call ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        Call ResizeEditor()
    End Sub

    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        If Me.m_SpdMouseDownFlg = False Then          '****** 分岐点はスプレッドに入った方法
            If Me.m_curEditor IsNot Nothing Then
                If Me.m_curEditor.Visible = True AndAlso Me.m_curEditor.Enabled = True Then   '改行後戻ってきた時に、カラムが非表示の事があったため
                    Me.ActiveControl = Me.m_curEditor
                End If
            End If
        End If
        Me.m_SpdMouseDownFlg = False
        Call ShowSetumei(Me.m_curRow, Me.m_curCol)
    End Sub

    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        Me.m_SpdMouseDownFlg = False
        Call ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        Call FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        Me.m_SpdMouseDownFlg = False
        Call HideEditor(True)
    End Sub

    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If Me.m_curEditor IsNot Nothing AndAlso Me.m_curCol >= Me.spdMaster.ActiveSheet.FrozenColumnCount Then
            Call ResizeEditor()
        End If
    End Sub

    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        Me.m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If Me.m_curEditor IsNot Nothing AndAlso Me.m_curRow >= Me.spdMaster.ActiveSheet.FrozenRowCount Then
            Call ResizeEditor()
        End If
    End Sub

    Private Sub ShowEditor(PI_Row As Integer, PI_Col As Integer)

        Dim strErrMsg As String = ""

        Try
            If PI_Row < 0 Or Me.spdMaster.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or Me.spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Try
            End If

            If Me.m_curCol <> PI_Col Or Me.m_curRow <> PI_Row Then   '同じセル位置じゃなければ設定
                Me.m_curCol = PI_Col
                Me.m_curRow = PI_Row
                Call Me.ShowSetumei(PI_Row, PI_Col)
            End If
            Me.m_curEditor = Nothing
            Me.spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)

            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            'エディタのセット
            Call Me.SetEditor()

            If Me.m_curEditor Is Nothing Then Exit Try

            'エディタに値をセット
            If TypeOf Me.m_curEditor Is GcComboBox Then
            ElseIf TypeOf Me.m_curEditor Is GcNumber Then
                DirectCast(Me.m_curEditor, GcNumber).Value = CDec(Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            ElseIf TypeOf Me.m_curEditor Is GcDateTime Then
                DirectCast(Me.m_curEditor, GcDateTime).Text = Replace(Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                Me.m_curEditor.Text = Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            'エディタのサイズ、位置設定
            Dim rect As Rectangle = SpdComm.GetCellRectangle(Me.spdMaster, Me.spdMaster.ActiveSheet, PI_Row, PI_Col)
            Me.m_curEditor.Top = rect.Top + 2
            Me.m_curEditor.Left = rect.Left + 2
            Me.m_curEditor.Width = rect.Width - 4
            Me.m_curEditor.Height = rect.Height - 4

            'エディタの表示
            Me.m_curEditor.BringToFront()
            Me.m_curEditor.Show()

            Me.ActiveControl = Me.m_curEditor

        Catch ex As Exception

            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Me.m_curEditor IsNot Nothing Then
                Me.ActiveControl = Me.m_curEditor
            Else
                Me.ActiveControl = Me.spdMaster
            End If
        End Try

    End Sub

    Private Sub ResizeEditor()
        Dim rect As Rectangle = SpdComm.GetCellRectangle(Me.spdMaster, Me.spdMaster.ActiveSheet, Me.m_curRow, Me.m_curCol)

        If rect.Left <= 0 Or rect.Top <= 0 Then
            Call HideEditor()
            Exit Sub
        End If

        If Me.m_curEditor Is Nothing Then
            Call ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        Me.m_curEditor.Top = rect.Top + 2
        Me.m_curEditor.Left = rect.Left + 2
        Me.m_curEditor.Width = rect.Width - 4
        Me.m_curEditor.Height = rect.Height - 4
    End Sub

    Private Sub SetEditor()

        '現在のセルは入力可なのか？
        If SpdComm.GetCellState_Editable(Me.spdMaster.ActiveSheet, Me.m_curRow, Me.m_curCol) = False Then   '変更不可なら抜ける
            Me.m_curEditor = Nothing
            Exit Sub
        End If

        '入力可なら

        '文字型,数値型なら数値処理をセットする
        Select Case Me.m_curCol
            Case enmCol.StKaznYmd, enmCol.StMaznYmd, enmCol.StShznYmd       '残高日
                Me.m_curEditor = Me.txtItiranDate

            Case enmCol.StKaznKin, enmCol.StMaznKin, enmCol.StShznKin, enmCol.StMiznKin     '買掛残高 前払残高 支払残高 未払残高
                With Me.txtItiranNum
                    .SetInputFields(11, 0, "")      '国内 画面もしくは詳細設定で変更された場合設定不要
                    .orgMaxValue = 99999999999D
                    .orgMinValue = -99999999999D
                End With
                Me.m_curEditor = Me.txtItiranNum

            Case Else                                       '用のエディタはない
                Me.m_curEditor = Nothing
        End Select

    End Sub

    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)

        Dim strErrMsg As String = ""

        Try
            If Me.m_curEditor Is Nothing Then   '表示されていない場合は何もしない
                Exit Try
            End If

            '表示している場合は処理

            '値セット
            Call CellUpdateFromEditor()

            'エディタをスプレッドから外す
            Me.ActiveControl = Me.spdMaster

            '非表示
            Me.m_curEditor.Hide()

            If PI_SpdFocus = True Then
                Me.ActiveControl = Me.spdMaster
            End If

            '処理後編集対象エディタなし
            Me.m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub CellUpdateFromEditor()

        Dim strErrMsg As String = ""
        Dim DataChanged As Boolean = False
        Try
            If Me.m_curEditor Is Nothing Then
                Exit Sub
            End If
            '
            Me.ActiveControl = Me.txtDummy
            Me.ActiveControl = Me.m_curEditor

            With Me.spdMaster.ActiveSheet

                '値判定
                If TypeOf Me.m_curEditor Is GcNumber Then
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(Me.m_curEditor.Text) Then
                        DataChanged = True
                        .Cells(m_curRow, m_curCol).Text = Trim(Me.m_curEditor.Text)
                    End If
                ElseIf TypeOf Me.m_curEditor Is GcDateTime Then
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(Me.m_curEditor.Text) Then
                        DataChanged = True
                        .Cells(m_curRow, m_curCol).Text = Com06.Com06_DayFmt(Trim(Me.m_curEditor.Text))
                    End If
                Else
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(Me.m_curEditor.Text) Then
                        DataChanged = True
                        .Cells(m_curRow, m_curCol).Text = Trim(Me.m_curEditor.Text)
                    End If
                End If

                If DataChanged = True Then
                    .Cells(m_curRow, 0).Value = "1"
                    '対象セル行の背景色変更	
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                    Call SubChangeMode(MyMode.KakuteiChangeed)
                End If

            End With

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#If False Then
-------------------------------
　　説明文表示処理
-------------------------------
#End If
    Private Sub ShowSetumei(PI_Row As Integer, PI_Col As Integer)

        With Me.spdMaster.ActiveSheet

            Select Case PI_Col
                Case enmCol.Cd      'コード
                    Me.lblSetumei.Text = "【仕入先コード】"

                Case enmCol.Rm      '名称
                    Me.lblSetumei.Text = "【仕入先略名】"

                Case enmCol.StKaznYmd    '買掛残高日
                    Me.lblSetumei.Text = "【買掛残高日】この日より後の伝票日付の伝票から買掛残高を集計します"

                Case enmCol.StKaznKin    '買掛残高
                    Me.lblSetumei.Text = "【買掛残高】買掛残高日時点での買掛残高を指定します"

                Case enmCol.StMiznKin    '未払残高
                    Me.lblSetumei.Text = "【未払残高】買掛残高日時点での未払残高を指定します"

                Case enmCol.StMaznYmd    '前払残高日
                    Me.lblSetumei.Text = "【前払残高日】この日より後の伝票日付の伝票から前払残高を集計します"

                Case enmCol.StMaznKin    '前払残高
                    Me.lblSetumei.Text = "【前払残高】前払残高日時点での前払指定します"

                Case enmCol.StShznYmd    '支払残高日
                    Me.lblSetumei.Text = "【支払残高日】この日より後の伝票日付の伝票から支払残高を集計します"

                Case enmCol.StShznKin    '支払残高
                    Me.lblSetumei.Text = "【支払残高】支払残高日時点での支払残高を指定します。通常は締日の日付を指定します"

                Case enmCol.SimeType      '締切形式
                    Me.lblSetumei.Text = "【締切形式】この仕入先に設定されている締切形式です"

                Case enmCol.SimeBi_1, enmCol.SimeBi_2, enmCol.SimeBi_3     '締日
                    Me.lblSetumei.Text = "【締日】この仕入先に設定されている締日です"

                Case Else
                    Me.lblSetumei.Text = ""
            End Select

        End With

    End Sub

    Private Sub txtCd_Enter(sender As Object, e As EventArgs) Handles txtSihskCdFrom.Enter, txtSihskCdTo.Enter

        '支払先
        Select Case CType(sender, Control).Name
            Case "txtSihskCdFrom", "txtSihskCdTo" '支払先
                Me.lblSetumei.Text = "【支払先】表示する支払先を絞り込む場合は指定してください"
            Case Else
                Me.lblSetumei.Text = ""
        End Select

    End Sub

    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter,
                                                                      btnHyoji.Enter

        Select Case CType(sender, Control).Name
            Case "btnF5"    '登録
                Me.lblSetumei.Text = "【登録】入力内容を保存します"

            Case "btnF6"    '取消
                Me.lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"

            Case "btnF7"    'ｲﾝﾎﾟｰﾄ
                Me.lblSetumei.Text = "【ｲﾝﾎﾟｰﾄ】タブ区切りテキストファイルからデータヲインポートします"

            Case "btnF8"    'ﾊﾟﾀｰﾝ参照
                Me.lblSetumei.Text = ""

            Case "btnF9"    '他ｿｰﾄ
                Me.lblSetumei.Text = ""

            Case "btnF10"     '出力
                Me.lblSetumei.Text = "【出力】登録済みの残高データを出力します"

            Case "btnF11"
                Me.lblSetumei.Text = ""

            Case "btnF12"   '終了
                Me.lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            Case Else
                Me.lblSetumei.Text = ""

        End Select

    End Sub

#If False Then
-------------------------------
　　一覧キーイベント制御
-------------------------------
#End If
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, txtItiranDate.KeyDown
        Call FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' TabキーでのフォーカスセットをSPREAD中心にする処理
    ''' </summary>
    ''' <param name="keyData">押されている特殊キー(Shift,Control,Alt)とキーコードを組み合わせた整数</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        Dim bolRtn As Boolean


        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then   'ListEditor上のフォーカス判定

            If keyData = Keys.Tab Then    'Tabキーの場合

                'タブ移動
                '-自動で選択する
                Me.SelectNextControl(Me.spdMaster, True, True, True, True)
                bolRtn = True

            Else    '以外のキーならいつもの制御で

                bolRtn = MyBase.ProcessDialogKey(keyData)

            End If

        Else    '以外のフォーカス時はいつもの制御

            bolRtn = MyBase.ProcessDialogKey(keyData)

        End If

        Return bolRtn

    End Function

    Private Function FncItiranKeyDown(sender As Object, e As KeyEventArgs) As Boolean

        Dim strErrMsg As String = ""
        Dim intR, intC As Integer

        Try
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            Dim intCnt As Integer

            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        e.Handled = True

                        '現在編集中の値の保存
                        Call HideEditor()

                        If m_curCol = enmCol.StKaznKin Or m_curCol = enmCol.StMiznKin Or m_curCol = enmCol.StMaznKin Or m_curCol = enmCol.StShznKin Then
                            With Me.spdMaster.ActiveSheet
                                If Me.m_curRow = Me.spdMaster.ActiveSheet.RowCount - 1 Then
                                    Select Case Me.m_curCol
                                        Case enmCol.StKaznKin
                                            If .Columns(enmCol.StMiznKin).Visible = True Then
                                                intR = Me.m_curRow : intC = enmCol.StMiznKin
                                            Else
                                                intR = 0 : intC = enmCol.StMaznYmd
                                            End If
                                        Case enmCol.StMiznKin
                                            intR = 0 : intC = enmCol.StMaznYmd
                                        Case enmCol.StMaznKin
                                            intR = 0 : intC = enmCol.StShznYmd
                                        Case Else
                                            intR = Me.m_curRow : intC = Me.m_curCol
                                    End Select
                                Else
                                    Select Case Me.m_curCol
                                        Case enmCol.StKaznKin
                                            If .Columns(enmCol.StMiznKin).Visible = True Then
                                                intR = Me.m_curRow : intC = enmCol.StMiznKin
                                            Else
                                                intR = Me.m_curRow + 1 : intC = Me.m_curCol - 1
                                            End If
                                        Case enmCol.StMiznKin
                                            intR = Me.m_curRow + 1 : intC = Me.m_curCol - 2
                                        Case Else
                                            intR = Me.m_curRow + 1 : intC = Me.m_curCol - 1
                                    End Select

                                End If
                            End With
                        Else
                            '編集後のセル番地の取得
                            SpdComm.SubSearchNextCell(Me.spdMaster.ActiveSheet, Me.m_curRow, Me.m_curCol, intR, intC)
                        End If

                        '編集後のセルへフォーカスセット
                        Call ShowEditor(intR, intC)

                    End If


                Case Keys.Up
                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        '継続
                        If Me.m_curRow = 0 Then
                            Exit Try
                        End If

                        '継続可
                        e.Handled = True

                        '現在編集中の値の保存
                        Call HideEditor()

                        '編集後のセル番地の取得
                        intR = Me.m_curRow - 1 : intC = Me.m_curCol

                        '編集後のセルへフォーカスセット
                        Call ShowEditor(intR, intC)

                    End If

                Case Keys.Down
                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        '継続
                        If Me.m_curRow = Me.spdMaster.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If

                        '継続可
                        e.Handled = True

                        '現在編集中の値の保存
                        Call HideEditor()

                        '編集後のセル番地の取得
                        intR = Me.m_curRow + 1 : intC = Me.m_curCol

                        '編集後のセルへフォーカスセット
                        Call ShowEditor(intR, intC)

                    End If

                Case Keys.Left
                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        '継続
                        If Me.m_curCol = 0 Then
                            Exit Try
                        End If
                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcDateTime Then
                            With CType(sender, GcDateTime)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        '継続可
                        e.Handled = True

                        '現在編集中の値の保存
                        Call HideEditor()

                        '編集後のセル番地の取得
                        intR = Me.m_curRow : intC = Me.m_curCol
                        For intCnt = Me.m_curCol - 1 To 0 Step -1
                            If Me.spdMaster.ActiveSheet.Columns(intCnt).Visible = True Then
                                intC = intCnt
                                Exit For
                            End If
                        Next intCnt
                        '編集後のセルへフォーカスセット
                        Call ShowEditor(intR, intC)

                    End If

                Case Keys.Right
                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        '継続
                        If Me.m_curCol = Me.spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If
                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcDateTime Then
                            With CType(sender, GcDateTime)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        '継続可
                        e.Handled = True

                        '現在編集中の値の保存
                        Call HideEditor()

                        '編集後のセル番地の取得
                        intR = Me.m_curRow : intC = Me.m_curCol
                        For intCnt = Me.m_curCol + 1 To Me.spdMaster.ActiveSheet.Columns.Count - 1
                            If Me.spdMaster.ActiveSheet.Columns(intCnt).Visible = True Then
                                intC = intCnt
                                Exit For
                            End If
                        Next intCnt

                        '編集後のセルへフォーカスセット
                        Call ShowEditor(intR, intC)

                    End If

                Case Keys.Home
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        '継続
                        If Me.m_curCol = 0 Then
                            Exit Try
                        End If
                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcDateTime Then
                            With CType(sender, GcDateTime)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If
                        '継続可
                        e.Handled = True

                        '現在編集中の値の保存
                        Call HideEditor()

                        '編集後のセル番地の取得
                        intR = Me.m_curRow : intC = enmCol.Cd

                        '編集後のセルへフォーカスセット
                        Call ShowEditor(intR, intC)

                    End If

                Case Keys.End
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        '継続
                        If Me.m_curCol = Me.spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If
                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcDateTime Then
                            With CType(sender, GcDateTime)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If
                        '継続可
                        e.Handled = True

                        '現在編集中の値の保存
                        Call HideEditor()

                        '編集後のセル番地の取得
                        intR = Me.m_curRow : intC = enmCol.SimeBi_3

                        '編集後のセルへフォーカスセット
                        Call ShowEditor(intR, intC)

                    End If
            End Select


        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return e.Handled
    End Function

#If False Then
-------------------------------
　　一覧表示処理
-------------------------------
#End If

    ''' <summary>
    ''' 一覧表示処理を開始する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncShowItiran() As Integer

        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try

            '取消確認
            If Me.btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？",
                               "支払先残高登録",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question,
                               MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Call ShowEditor(Me.spdMaster.ActiveSheet.ActiveRowIndex, Me.spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If

            If Me.txtSihskCdFrom.Text <> "" And Me.txtSihskCdTo.Text <> "" Then
                If Me.txtSihskCdFrom.Text > Me.txtSihskCdTo.Text Then
                    MessageBox.Show("支払先の範囲指定が不正です", "支払先残高登録", MessageBoxButtons.OK)
                    Me.ActiveControl = Me.txtSihskCdTo
                    Exit Try
                End If
            End If


            FK01.FK01_WriteOpeLog("表示", "支払先コード: " & Me.txtSihskCdFrom.Text & " ～ " & Me.txtSihskCdTo.Text)

            '「ダブルクリックの場合」や「F9でコピー参照で、コピーした直後」に
            Call HideEditor()
            Me.lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()

            '一覧クリア
            'StartDsp()直後から待ちが発生するまで画面が固まっている気がしたので追加。
            Me.spdMaster.ActiveSheet.RowCount = 0

            '一覧表示
            Me.bgWorkerHyoji.RunWorkerAsync(New Object() {Me.chkSirskNomi.Checked, Me.txtSihskCdFrom.Text, Me.txtSihskCdTo.Text})

            intRtn = 0

        Catch ex As Exception

            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 一覧表示処理：本処理
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strErrMsg As String = ""

        Try

            e.Result = -255

            Dim intR As Integer = -255

            Dim args As Object() = DirectCast(e.Argument, Object())

            If CBool(args(0)) = False Then
                intR = MDL_M64_Main.m_clsSirsk.GetSihskZan(CStr(args(1)),
                                                           CStr(args(2)),
                                                           CLS_M42_Sirsk.enmSirskType.OnlySihsk, strErrMsg)
            Else
                intR = MDL_M64_Main.m_clsSirsk.GetSihskZan(CStr(args(1)),
                                                           CStr(args(2)),
                                                           CLS_M42_Sirsk.enmSirskType.OnlySirsk, strErrMsg)
            End If

            If intR < 0 Then
                Exit Try
            End If

            e.Result = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                Me.Invoke(New MethodInvoker(Sub() MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 一覧表示処理：進捗表示処理（未使用）
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    ''' <summary>
    ''' 一覧表示処理：完了時処理
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try

            If CType(e.Result, Integer) < 0 Then
                Call SubChangeMode(MyMode.InitErr)  'エラー相当
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                Exit Try
            End If

            '表示
            With Me.spdMaster.ActiveSheet

                .RowCount = MDL_M64_Main.m_clsSirsk.ZanList.Count

                If .RowCount <> 0 Then

                    .Cells(0, 1, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT  '文字型,整数型,日付型

                    .Cells(0, 4, .RowCount - 1, 4).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 5, .RowCount - 1, 5).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 7, .RowCount - 1, 7).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 9, .RowCount - 1, 9).StyleName = C_STYLENAME_INTEGER


                    For intRow As Integer = 0 To MDL_M64_Main.m_clsSirsk.ZanList.Count - 1

                        .Cells(intRow, enmCol.Cd).Text = Trim(MDL_M64_Main.m_clsSirsk.ZanList(intRow).CD)   'コード
                        .Cells(intRow, enmCol.Rm).Text = Trim(MDL_M64_Main.m_clsSirsk.ZanList(intRow).RM)   '名称
                        .Cells(intRow, enmCol.StKaznYmd).Text = Com06.Com06_DayFmt(Trim(MDL_M64_Main.m_clsSirsk.ZanList(intRow).ST_KAZN_YMD))  '買掛残高日
                        .Cells(intRow, enmCol.StKaznKin).Value = MDL_M64_Main.m_clsSirsk.ZanList(intRow).ST_KAZN_KIN '買掛残高
                        .Cells(intRow, enmCol.StMiznKin).Value = MDL_M64_Main.m_clsSirsk.ZanList(intRow).ST_MIZN_KIN '未払残高
                        .Cells(intRow, enmCol.StMaznYmd).Text = Com06.Com06_DayFmt(Trim(MDL_M64_Main.m_clsSirsk.ZanList(intRow).ST_MAZN_YMD))  '前払残高日
                        .Cells(intRow, enmCol.StMaznKin).Value = MDL_M64_Main.m_clsSirsk.ZanList(intRow).ST_MAZN_KIN '前払残高
                        .Cells(intRow, enmCol.StShznYmd).Text = Com06.Com06_DayFmt(Trim(MDL_M64_Main.m_clsSirsk.ZanList(intRow).ST_SHZN_YMD))  '支払残高日
                        .Cells(intRow, enmCol.StShznKin).Value = MDL_M64_Main.m_clsSirsk.ZanList(intRow).ST_SHZN_KIN '支払残高

                        Select Case MDL_M64_Main.m_clsSirsk.ZanList(intRow).SIME_TYPE
                            Case FKDef.genmSimeType.Tuki
                                .Cells(intRow, enmCol.SimeType).Text = "月締め"
                            Case FKDef.genmSimeType.Syu
                                .Cells(intRow, enmCol.SimeType).Text = "週締め"
                            Case FKDef.genmSimeType.Tudo
                                .Cells(intRow, enmCol.SimeType).Text = "都度支払"
                        End Select

                        .Cells(intRow, enmCol.SimeBi_1).Text = MDL_M64_Main.m_clsSirsk.ZanList(intRow).SIME_YMD1    '締日１
                        .Cells(intRow, enmCol.SimeBi_2).Text = MDL_M64_Main.m_clsSirsk.ZanList(intRow).SIME_YMD2   '締日２
                        .Cells(intRow, enmCol.SimeBi_3).Text = MDL_M64_Main.m_clsSirsk.ZanList(intRow).SIME_YMD3    '締日３
                        .Cells(intRow, enmCol.Cnter).Value = MDL_M64_Main.m_clsSirsk.ZanList(intRow).CNTER   'カウンター

                    Next

                    '一覧セルの属性設定
                    If SetSpdCellLock(0, .RowCount - 1, strErrMsg) < 0 Then
                        Exit Try
                    End If

                End If
            End With

            '列マージ（コードと名称）
            Me.spdMaster.ActiveSheet.SetColumnMerge(enmCol.Cd, FarPoint.Win.Spread.Model.MergePolicy.Always)
            Me.spdMaster.ActiveSheet.SetColumnMerge(enmCol.Rm, FarPoint.Win.Spread.Model.MergePolicy.Always)

            '買掛残高日へアクティブセルセット
            Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.StKaznYmd)
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

            Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.Cd)
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            Call ShowEditor(0, enmCol.StKaznYmd)
            Call SubChangeMode(MyMode.Kakutei)

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


#If False Then
-------------------------------
　　CFSIM制御
-------------------------------
#End If

    ''' <summary>
    ''' F5:登録　制御
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = ""
        Dim bolContinue As Boolean = False

        Try
            Call HideEditor()
            Me.lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()

            '登録判定
            If FncErrCheck() < 0 Then Exit Try '登録中止

            '一覧をメモリへ設定
            bolContinue = True
            Me.bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bolContinue = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Me.Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F6:取消　制御
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        Dim strErrMsg As String = ""

        Try
            Call HideEditor()

            '取消確認
            If Me.btnF5.Enabled = True Then
                If MessageBox.Show("表示内容を破棄してよろしいですか？",
                                   "支払先残高登録",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                    If Me.m_curRow < 0 Then
                        Call ShowEditor(0, enmCol.Cd)
                    Else
                        Call ShowEditor(Me.m_curRow, Me.m_curCol)
                    End If
                    Exit Try
                End If
            End If

            'クリア
            Me.spdMaster.ActiveSheet.RowCount = 0
            Me.lblSetumei.Text = ""
            Call SubChangeMode(MyMode.Init)


        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F7:インポート　制御
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()

        Dim strErrMsg As String = ""

        Try
            'インポート処理 
            Dim dlg As New FRM_M64_003
            Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse) '使用中
            dlg.ShowDialog(Me)
            dlg.Dispose()

            Me.ActiveControl = Me.txtSihskCdFrom

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)     'ｲﾝﾎﾟｰﾄ
        End Try
    End Sub


    ''' <summary>
    ''' F8:空行挿入　制御
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
        '何もしない
    End Sub

    ''' <summary>
    ''' F9:他ソート　制御
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
        '何もしない
    End Sub

    ''' <summary>
    ''' F10:帳票　制御
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        Dim strErrMsg As String = ""

        Try

            '引数設定フォームの表示
            Dim dlg As New FRM_M64_002
            dlg.txtSirskCdFrom.Text = Me.txtSihskCdFrom.Text   'コード
            dlg.txtSirskCdFrom.CdCheck()
            dlg.txtSirskCdTo.Text = Me.txtSihskCdTo.Text   'コード
            dlg.txtSirskCdTo.CdCheck()
            Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse) '使用中
            dlg.ShowDialog(Me)
            dlg.Dispose()


        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)       '帳票
        End Try

    End Sub

    ''' <summary>
    ''' F11:依頼仕訳　制御
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        '何もしない
    End Sub


#If False Then
-------------------------------
　　更新処理関連（登録ボタン）
-------------------------------
#End If

    ''' <summary>
    ''' 登録処理：判定
    ''' </summary>
    ''' <returns>判定結果（正常:0, エラー以外）</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer

        Dim strErrMsg As String = ""
        Dim intR As Integer
        Dim intRtn As Integer = -255
        Dim intC1row As Integer = -1
        Dim intC1col As Integer = -1
        Dim bolAlertEnd As Boolean = False  '締切日警告を出力済みか否か

        Try

            With Me.spdMaster.ActiveSheet
                'エラーポイント探索
                For intR = 0 To .RowCount - 1
                    '更新対象行かどうか
                    If bolAlertEnd = False AndAlso .Cells(intR, enmCol.HenkoFlg).Text = "1" AndAlso .Cells(intR, enmCol.StShznKin).Text <> "0" Then

                        Dim Shime1, Shime2, Shime3, Shime4 As String
                        Shime1 = Strings.Right(Com06.Com06_DDto99(Trim(.Cells(intR, enmCol.StShznYmd).Text.Replace("/", ""))), 2)
                        Shime2 = Trim(.Cells(intR, enmCol.SimeBi_1).Text)
                        Shime3 = Trim(.Cells(intR, enmCol.SimeBi_2).Text)
                        Shime4 = Trim(.Cells(intR, enmCol.SimeBi_3).Text)

                        Select Case .Cells(intR, enmCol.SimeType).Text


                            Case "月締め"
                                '支払残高日が締日（１，２，３）以外


                                If Shime1 <> Shime2 And Shime1 <> Shime3 And Shime1 <> Shime4 Then
                                    Me.Enabled = True
                                    Me.ActiveControl = Me.spdMaster
                                    intC1row = intR : intC1col = enmCol.StShznYmd
                                    Me.spdMaster.ActiveSheet.SetActiveCell(intC1row, intC1col)
                                    Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                                    If MessageBox.Show("仕入先マスタの支払締日と異なる支払残高日が指定されています。登録を続行してもよろしいですか？",
                                                       "支払先残高登録",
                                                       MessageBoxButtons.YesNo,
                                                       MessageBoxIcon.Question,
                                                       MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                                        Exit Try
                                    Else
                                        bolAlertEnd = True
                                        intC1row = -1 : intC1col = -1
                                        Me.Enabled = False
                                        Me.Cursor = Cursors.WaitCursor
                                    End If
                                End If
                            Case "週締め"
                                '支払残高日の曜日が締日（１）と一致しない

                                Select Case Weekday(CDate(.Cells(intR, 8).Text), FirstDayOfWeek.Monday)
                                    Case CInt(Shime2) - 90
                                    Case Else
                                        Me.Enabled = True
                                        Me.ActiveControl = Me.spdMaster
                                        intC1row = intR : intC1col = enmCol.StShznYmd
                                        Me.spdMaster.ActiveSheet.SetActiveCell(intC1row, 8)
                                        Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                                        If MessageBox.Show("仕入先マスタの支払締日と異なる支払残高日が指定されています。登録を続行してもよろしいですか？",
                                                           "支払先残高登録",
                                                           MessageBoxButtons.YesNo,
                                                           MessageBoxIcon.Question,
                                                           MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                                            Exit Try
                                        Else
                                            bolAlertEnd = True
                                            intC1row = -1 : intC1col = -1
                                            Me.Enabled = False
                                            Me.Cursor = Cursors.WaitCursor
                                        End If
                                End Select

                            Case "都度支払"
                                '都度、 SimeType1:-1
                                '特に判定なし
                            Case Else
                                '終了
                        End Select
                    End If
                Next

            End With

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            If intC1row <> -1 And intC1col <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                Call ShowEditor(intC1row, intC1col)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 登録処理：更新クラス作成
    ''' </summary>
    ''' <returns>更新クラス(Listクラス) 成功時データ有,エラー時データ無。</returns>
    ''' <remarks></remarks>
    Private Function KousinSirskZan() As Integer

        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        Dim intR As Integer

        Try

            '更新クラスの初期化
            If MDL_M64_001.m_updZanList IsNot Nothing Then
                MDL_M64_001.m_updZanList.Clear()
            Else
                MDL_M64_001.m_updZanList = New List(Of CLS_M42_Sirsk.gtypSihskZan)
            End If

            '更新時動作設定
            MDL_M64_Main.m_clsSirsk.m_zanTrkSiji.AllOn()

            With Me.spdMaster.ActiveSheet
                'データリストの作成
                For intR = 0 To .RowCount - 1
                    If CType(.Cells(intR, enmCol.HenkoFlg).Value, Integer) = 1 Then   '対象行

                        Call MDL_M64_001.m_usrOneData.Initialize()  '初期化

                        MDL_M64_001.m_usrOneData.CD = .Cells(intR, enmCol.Cd).Text     'コード
                        MDL_M64_001.m_usrOneData.ST_KAZN_YMD = Replace(.Cells(intR, enmCol.StKaznYmd).Text, "/", "")  '買掛残高日
                        MDL_M64_001.m_usrOneData.ST_KAZN_KIN = CType(.Cells(intR, enmCol.StKaznKin).Value, Decimal)   '買掛残高
                        MDL_M64_001.m_usrOneData.ST_MIZN_KIN = CType(.Cells(intR, enmCol.StMiznKin).Value, Decimal)   '未払残高
                        MDL_M64_001.m_usrOneData.ST_MAZN_YMD = Replace(.Cells(intR, enmCol.StMaznYmd).Text, "/", "")  '前払残高日
                        MDL_M64_001.m_usrOneData.ST_MAZN_KIN = CType(.Cells(intR, enmCol.StMaznKin).Value, Decimal)   '前払残高
                        MDL_M64_001.m_usrOneData.ST_SHZN_YMD = Replace(.Cells(intR, enmCol.StShznYmd).Text, "/", "")  '支払残高日
                        MDL_M64_001.m_usrOneData.ST_SHZN_KIN = CType(.Cells(intR, enmCol.StShznKin).Value, Decimal)   '支払残高
                        FK01.FK01_WriteOpeLog("登録", "仕入先コード: " & .Cells(intR, enmCol.Cd).Text)
                        MDL_M64_001.m_updZanList.Add(MDL_M64_001.m_usrOneData)
                    End If
                Next
            End With

            If MDL_M64_001.FncKousinZan(strErrMsg) < 0 Then
                Exit Try
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function


    ''' <summary>
    ''' 登録更新処理：初期設定
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        Dim strErrMsg As String = ""

        Try

            e.Result = -255

            Dim intR As Integer = -255

            intR = Me.KousinSirskZan()  '更新クラスの作成

            e.Result = intR                 'bgWorkerKousin_RunWorkerCompletedへ返す値

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 登録更新処理：登録時メッセージ表示
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    ''' <summary>
    ''' 登録更新処理：完結後処理
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try

            '正常以外（エラーは終了）
            If CType(e.Result, Integer) = -255 Then
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                Exit Try
            End If

            '成功した場合初期状態に戻す
            Me.spdMaster.ActiveSheet.RowCount = 0
            Me.lblSetumei.Text = ""
            Call SubChangeMode(MyMode.Init)
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub
#If False Then
-------------------------------
　　他制御
-------------------------------
#End If
    Private Sub txtSirskCdFrom_Validated(sender As Object, e As EventArgs) Handles txtSihskCdFrom.Validated

        '支払先
        If Me.txtSihskCdTo.Text = "" Then
            Me.txtSihskCdTo.Text = Me.txtSihskCdFrom.Text
            Me.txtSihskCdTo.CdCheck()
        End If

    End Sub

End Class
