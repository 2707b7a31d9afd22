''' <summary>
''' Shows a dialog where the user turns the purchase-entry slip's display items and function
''' settings on or off in two spreadsheet grids, then writes the choices back into
''' MDL_Main.g_Settei. On load, SetSpd_Hyoji and then SetSpd_Kinou fill each grid with a 〇/× value
''' cell plus a label cell per setting. Each value cell's grid position is appended to the shared
''' m_cellPoint list in that order, and btnOk_Click relies on that order to find each cell again.
''' Clicking a value cell toggles only its text. g_Settei is changed only when OK is pressed, so
''' Cancel leaves the settings untouched.
''' </summary>
Public Class FRM_D31_011

#Region " 定数定義 "

    Private Const C_GAMEN_NAME As String = "仕入入力－伝票設定"

#End Region

#Region " モジュール変数定義 "

    ''' <summary>
    ''' Column/row positions of every value cell: display items first, then function items.
    ''' btnOk_Click maps setting index to cell through this order, so the two fill methods must run
    ''' once each, in that order.
    ''' </summary>
    Private m_cellPoint As New List(Of System.Drawing.Point)

#End Region

#Region " Public "

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Call SetNrmCtlProperty()
    End Sub

#End Region

#Region " Private "

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub FRM_D31_011_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Collects the error text from the shortcut setup or from the catch block. A non-empty
        ' value is shown in the Finally block.
        Dim strErrMsg As String = ""
        ' Set only after every setup step succeeds, so any early exit or exception leaves the OK
        ' button disabled.
        Dim blnEndShow As Boolean = False

        Try
            ' ショートカットキー設定処理
            If Me.SetShortcutsAll(strErrMsg) <> 0 Then
                ' Exit Sub still runs the Finally block. The shortcut failure message is shown and
                ' OK is disabled.
                Exit Sub
            End If

            'Spdの初期化処理（行番号表示やTAB関連処理実施）
            SpdComm.ChangeInputmap(spdHyoji)
            SpdComm.ChangeInputmap(spdKinou)

            'Spd・Ctl設定処理
            Call SetSpd_Hyoji()                 '表示項目
            ' Must follow SetSpd_Hyoji, because the function grid's cell positions are expected
            ' after all display-item positions in m_cellPoint.
            Call SetSpd_Kinou()                 '機能設定

            '運用毎表示制御の設定文言表示
            If FK01.gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                lblUnyoHyojiSettei.Text = "担当者別に設定されます"
            Else
                lblUnyoHyojiSettei.Text = "全社一律に設定されます"
            End If

            blnEndShow = True
        Catch ex As Exception
            '取得したException内容を元にメッセージを編集
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            ' Frame 0 is this handler itself, so the message names the load handler, not the
            ' method that threw.
            strErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, objStackFrame.GetMethod().ReflectedType.ToString, vbCrLf, objStackFrame.GetMethod().Name)

        Finally
            If blnEndShow = False Then
                'エラー時はOKボタン（更新）を非アクティブに
                btnOk.Enabled = False
            End If

            If strErrMsg <> "" Then
                'エラーメッセージがある場合
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F5でOK処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_D31_011_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.F5
                e.Handled = True
                ' Routes F5 through the same OK logic, but only while the button is enabled, so a
                ' failed load blocks saving by key as well.
                If btnOk.Enabled Then Call btnOk_Click(Nothing, Nothing)

        End Select
    End Sub

    ''' <summary>
    '''  Spd・Ctl設定処理(表示項目の初期設定)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSpd_Hyoji()

        With spdHyoji_Sheet1
            .DefaultStyle.BackColor = Color.Honeydew

            '行の初期表示をクリア
            Dim rc As Integer = .RowCount

            ' Dropping to zero rows and restoring the original count clears any designer-time cell
            ' contents while keeping the sheet's row count.
            .Rows.Count = 0
            .Rows.Count = rc

            Dim col As Integer = 0   '列
            Dim row As Integer = 0   '行
            Dim nextColNo As Integer = 0
            With MDL_Main.g_Settei   '設定XMLのデータ
                For rowIdx As Integer = 0 To .Hyoji_ItemName.Count - 1
                    ' Items 0–7 fill column 0. Item 8 always starts a new column pair, and any
                    ' later item that would pass the last row also wraps. Example with 9 rows and
                    ' 17 items: items 0–7 go to column 0 rows 0–7, and items 8–16 go to column 2
                    ' rows 0–8, with labels in columns 1 and 3.
                    If rowIdx = 8 Or (spdHyoji_Sheet1.RowCount <= (row)) Then   '9項目目から、または行の最大を超えたら次の列へ
                        col = col + 2
                        row = 0

                    End If


                    spdHyoji_Sheet1.Cells(row, col).Text = If(.Hyoji_ItemValue(rowIdx), "〇", "×")
                    spdHyoji_Sheet1.Cells(row, col).BackColor = Color.White
                    ' Only value cells get a Tag, which is how the click handlers tell toggleable
                    ' cells from label and empty cells.
                    spdHyoji_Sheet1.Cells(row, col).Tag = .Hyoji_ItemName(rowIdx)  'クリック時の反転に使用
                    m_cellPoint.Add(New Point(col, row))

                    nextColNo = col + 1
                    ' The label sits to the right of its value cell. Indexes with no case in
                    ' Return_CellHyojiText get an empty label.
                    spdHyoji_Sheet1.Cells(row, nextColNo).Text = Return_CellHyojiText(rowIdx)

                    row = row + 1
                Next

            End With
        End With
    End Sub

    ''' <summary>
    ''' Spd・Ctl設定処理 機能設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSpd_Kinou()


        With spdKinou_Sheet1
            .DefaultStyle.BackColor = Color.Honeydew

            .Rows.Count = 0
            ' One row per function setting. All of them go in column 0, with no wrapping as in the
            ' display grid.
            .Rows.Count = MDL_Main.g_Settei.Kinou_ItemName.Count

            Dim col As Integer = 0   '列
            Dim row As Integer = 0   '行
            Dim nextColNo As Integer = 0
            With MDL_Main.g_Settei   '設定XMLのデータ
                For rowIdx As Integer = 0 To .Kinou_ItemName.Count - 1
                    spdKinou_Sheet1.Cells(row, col).Text = If(.Kinou_ItemValue(rowIdx), "〇", "×")
                    spdKinou_Sheet1.Cells(row, col).BackColor = Color.White
                    spdKinou_Sheet1.Cells(row, col).Tag = .Kinou_ItemName(rowIdx)  'クリック時の反転に使用
                    m_cellPoint.Add(New Point(col, row))
                    nextColNo = col + 1
                    spdKinou_Sheet1.Cells(row, nextColNo).Text = Return_CellKinouText(rowIdx)
                    row = row + 1
                Next

            End With
        End With
    End Sub

    ''' <summary>
    ''' 表示項目の一覧テキスト取得
    ''' </summary>
    ''' <param name="PI_hyojiNmIdx">項目Index(0～)"</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Return_CellHyojiText(PI_hyojiNmIdx As Integer) As String
        Dim strRet As String = ""

        ' Maps a setting index to its fixed caption. Indexes outside 0–16 fall through and return
        ' an empty string.
        Select Case PI_hyojiNmIdx

            Case 0
                strRet = "先方担当者"
            Case 1
                strRet = "直送先・TEL・FAX"
            Case 2
                strRet = "直送先住所"
            Case 3
                strRet = "件名"
            Case 4
                strRet = "地区"
            Case 5
                strRet = "摘要"
            Case 6
                strRet = "メモ"
            Case 7
                strRet = "ファイル"
            Case 8
                strRet = "賞味期限"
            Case 9
                strRet = "原単価区分"
            Case 10
                strRet = "入数/ｹｰｽ"
            Case 11
                strRet = "重量"
            Case 12
                strRet = "配賦後単価"
            Case 13
                strRet = "備考"
            Case 14
                strRet = "受注No"
            Case 15
                strRet = "税区分/ﾏｰｸ"
            Case 16
                strRet = "配賦後金額/配賦金額"
        End Select
        Return strRet
    End Function

    ''' <summary>
    ''' 機能設定の一覧テキスト取得
    ''' </summary>
    ''' <param name="PI_KinouNmIdx">項目Index(0～)"</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Return_CellKinouText(PI_KinouNmIdx As Integer) As String
        Dim strRet As String = ""

        ' Only indexes 0 and 1 have captions. Any other index returns an empty string.
        Select Case PI_KinouNmIdx

            Case 0
                strRet = "単価計算画面を自動表示する"
            Case 1
                strRet = "更新時、伝票Noのポップアップ表示する"
        End Select
        Return strRet
    End Function

    ''' <summary>
    ''' OKボタン押下時処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim strErrMsg As String = ""                        'エラーメッセージ(INFOメッセージ含む)
        Dim cntrl As Control = Nothing                      'フォーカス位置(エラー・INFO時)

        Try
            ' Writes straight into the shared settings object. If an exception occurs partway,
            ' values already assigned stay changed, while DialogResult is not set and the form
            ' stays open.
            With MDL_Main.g_Settei


                '表示項目
                '#################################
                For rowIdx As Integer = 0 To .Hyoji_ItemName.Count - 1

                    ' Looks up the value cell for this display item by its position in
                    ' m_cellPoint. This assumes the setting counts have not changed since load.
                    Dim pt As Point = m_cellPoint(rowIdx)

                    ' Only the exact text 〇 counts as on. Any other text, including an empty cell,
                    ' saves False.
                    If spdHyoji_Sheet1.Cells(pt.Y, pt.X).Text = "〇" Then
                        .Hyoji_ItemValue(rowIdx) = True
                    Else
                        .Hyoji_ItemValue(rowIdx) = False

                    End If

                Next

                '機能設定
                '#################################
                For rowIdx As Integer = 0 To .Kinou_ItemName.Count - 1

                    ' Function-item positions follow all display-item positions. For example, with
                    ' 17 display items, function item 1 reads m_cellPoint(18).
                    Dim pt As Point = m_cellPoint(rowIdx + .Hyoji_ItemName.Count)

                    If spdKinou_Sheet1.Cells(pt.Y, pt.X).Text = "〇" Then
                        .Kinou_ItemValue(rowIdx) = True
                    Else
                        .Kinou_ItemValue(rowIdx) = False

                    End If

                Next
            End With

            ' Tells the caller the settings were accepted. The caller sees Cancel from
            ' btnCancel_Click or from closing the form otherwise.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            '取得したException内容を元にメッセージを編集
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            strErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, objStackFrame.GetMethod().ReflectedType.ToString, vbCrLf, objStackFrame.GetMethod().Name)

        Finally
            If Not cntrl Is Nothing Then
                If cntrl.Enabled Then cntrl.Focus()
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' クローズボタン押下時処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Nothing was written to g_Settei, so only the grids' edited text is discarded.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' 動的に生成されない通常のコントロールの設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlProperty()

        ' Only controls inside grpOld, including nested panels and group boxes, are processed.
        Call Me.InitChildCtrlAllowDrop(grpOld)

    End Sub

    ''' <summary>
    ''' コントロール内の各項目(Panel,GroupBoxは再帰処理)のDropDownのAllowDropプロパティを初期化する
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        Dim i As Integer
        Dim colC As IEnumerator
        For i = 0 To PI_Container.Length - 1
            Try
                ' Each container is handled in its own Try so the Finally block can dispose its
                ' enumerator before the next container is enumerated.
                colC = PI_Container(i).Controls.GetEnumerator
                While colC.MoveNext
                    Dim Ctrl As Control = colC.Current
                    Select Case True
                        Case TypeOf Ctrl Is Ctl_GcColorText
                            ' Only color-text controls whose first side button is visible get drop
                            ' enabled on their drop-down. Controls without side buttons are
                            ' skipped.
                            If CType(Ctrl, Ctl_GcColorText).SideButtons.Count > 0 Then
                                If CType(Ctrl, Ctl_GcColorText).SideButtons.Item(0).Visible <> 0 Then
                                    CType(Ctrl, Ctl_GcColorText).DropDown.AllowDrop = True
                                End If
                            End If
                        ' Panels and group boxes are searched recursively, so controls nested at
                        ' any depth are reached. Other container types are not entered.
                        Case TypeOf Ctrl Is Panel, TypeOf Ctrl Is GroupBox
                            '子を持つコントロールの場合再帰
                            If Ctrl.HasChildren Then
                                Call Me.InitChildCtrlAllowDrop(Ctrl)
                            End If

                    End Select
                End While
            Finally
                If TypeOf colC Is IDisposable Then
                    CType(colC, IDisposable).Dispose()
                End If

            End Try
        Next
    End Sub

    ''' <summary>
    ''' ショートカットキー設定処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>エラー識別子</returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless SetShortcuts completes. The caller treats any non-zero value as
        ' failure, with the reason in PO_ErrMsg.
        Dim rtnVal As Integer = -255                         '戻り値(識別子)
        Dim aryPreKey As New List(Of String)                 '除外キーリスト

        Try
            PO_ErrMsg = ""

            '事前に Me.GcShortcutを更新しておく
            Call aryPreKey.Clear()

            ' The exclusion list is empty, so no keys are excluded from the shortcut setup on this
            ' form.
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, aryPreKey.ToArray(), True)

            rtnVal = 0
        Catch ex As Exception
            '取得したException内容を元にメッセージを編集
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, objStackFrame.GetMethod().ReflectedType.ToString, vbCrLf, objStackFrame.GetMethod().Name)

        End Try

        Return rtnVal

    End Function

    ''' <summary>
    ''' スプレッドをクリック
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub spd1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdHyoji.CellClick

        With spdHyoji_Sheet1
            ' Label cells and unused cells have no Tag, so clicks on them do nothing.
            If .Cells(e.Row, e.Column).Tag Is Nothing Then
                '空欄は処理しない
            Else
                ' Any text other than 〇 becomes 〇 on click. This gives a simple on/off toggle
                ' whose result is read back by btnOk_Click.
                If .Cells(e.Row, e.Column).Text = "〇" Then
                    .Cells(e.Row, e.Column).Text = "×"
                Else
                    .Cells(e.Row, e.Column).Text = "〇"
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' スプレッドをクリック
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub spdKinou_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdKinou.CellClick

        With spdKinou_Sheet1
            ' Follows the same toggle rule as the display grid. Only tagged value cells in column
            ' 0 react.
            If .Cells(e.Row, e.Column).Tag Is Nothing Then
                '空欄は処理しない
            Else
                If .Cells(e.Row, e.Column).Text = "〇" Then
                    .Cells(e.Row, e.Column).Text = "×"
                Else
                    .Cells(e.Row, e.Column).Text = "〇"
                End If
            End If
        End With
    End Sub

#End Region

End Class
