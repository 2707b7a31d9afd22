' Partial form code that replaces the condition-name combo's dropdown with a selection dialog and
' loads whichever condition is chosen, and that enables drag-and-drop input on dropdown-style text
' boxes. Opening the combo runs FRM_FK12_002 modally; on OK, JokenSelectChanged rebuilds the combo
' and loads the condition through CellDefinitions, either as a standard or a user condition. It
' then sets the save, save-as and delete buttons, and reads details with GetSyosaiJoken. Each
' handler gathers errors into a message that is shown once, in its Finally block.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Diagnostics

Partial Public Class PurchaseDetailForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' タブ番号
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmTab
        ''' <summary>
        ''' Declaration order sets the underlying values, from General = 0 up to Insatu = 5.
        ''' </summary>
        General
        Koumoku
        Kihon
        Meisai
        Sonota
        Insatu
    End Enum

    ''' <summary>
    ''' 条件名称選択時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboJoken_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening
        Dim strMsg As String = ""
        Dim frmFK12_002 As FRM_FK12_002 = Nothing
        Try
            '// 標準ドロップダウンボックスを表示しないようにキャンセルする
            e.Cancel = True

            '// 条件名称選択フォームを表示
            frmFK12_002 = New FRM_FK12_002(Me.cboJoken.Text, MDL_LS03_Main.m_defaultJoken)
            ' The selection is applied only on OK, so cancelling leaves the current condition and
            ' buttons unchanged.
            If frmFK12_002.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                '条件名称変更処理
                JokenSelectChanged(frmFK12_002.m_SelectedNm)
            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this form's class and this handler.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If frmFK12_002 IsNot Nothing Then
                frmFK12_002.Dispose()
                frmFK12_002 = Nothing
            End If
            ' The message is shown only after the dialog is disposed, and only if an exception
            ' filled strMsg.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 条件名称変更時動作
    ''' </summary>
    ''' <param name="PI_JokenNm"></param>
    ''' <remarks></remarks>
    Private Sub JokenSelectChanged(ByVal PI_JokenNm As String)
        Dim strMsg As String = ""

        Try
            '// コンボボックスの文字列を設定
            With Me.cboJoken
                '// コンボボックスクリア
                .Items.Clear()
                ' The combo holds just the chosen name after this, which is why index 0 is
                ' selected next.
                .AddList(PI_JokenNm, "")


                '//コンボボックスで現在選択されている項目を設定する。
                .SelectedIndex = 0
                '/*----------------------------------------------------------------------------*/
                ' 条件設定が標準条件だった場合ボタンを設定
                '/*----------------------------------------------------------------------------*/
                If FK12_Joken.CheckIsDefaultJoken(.SelectedItem.Text, m_defaultJoken) = True Then

                    '// 添付データとして含まれる標準条件を選択した場合は必ず初期化する
                    If CellDefinitions.SetDefaultJoken(.SelectedItem.Text, strMsg) < 0 Then
                        ' Exit Sub inside Try still runs Finally, so the failure text put in
                        ' strMsg is shown, but the buttons and details are not updated.
                        Exit Sub
                    End If

                    '// 上書き保存不可
                    Me.btnHozonUwagaki.Enabled = False

                    '// 名前を付けて保存は常に可能
                    Me.btnHozonNamae.Enabled = True

                    '// 削除は不可（標準条件）
                    Me.btnHozonSakujo.Enabled = False

                Else

                    '//条件設定 個別読込処理。
                    If CellDefinitions.SetUserJoken(.SelectedItem.Text, strMsg) < 0 Then
                        ' When a user condition fails to load, the code falls back to the first
                        ' default condition name; the nested call shows its own errors, then this
                        ' call shows the load failure.
                        JokenSelectChanged(m_defaultJoken(0))
                        Exit Sub
                    End If

                    '// すべてのボタンが有効
                    Me.btnHozonUwagaki.Enabled = True
                    Me.btnHozonNamae.Enabled = True
                    Me.btnHozonSakujo.Enabled = True
                End If

                '2020/05/23 追加 ---------------------------------------------------------
                '// 詳細取得
                GetSyosaiJoken(strMsg)
                '----------------------------------------------------------------------

            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                Windows.Forms.MessageBox.Show(strMsg, "仕入明細表", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' コントロール入力時の初期化
    '''  （ドロップダウンへのドラッグアンドドロップを有効化）
    ''' </summary>
    ''' <param name="PI_Container">初期化対象（親）コントロール一覧</param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As System.Windows.Forms.Control)

        ' ParamArray allows several containers to be passed at once, or a single one from the
        ' recursive call.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctrl As System.Windows.Forms.Control In PI_Container(i).Controls
                ' Select Case True takes the first matching TypeOf test; controls of any other
                ' type, and their children, are skipped.
                Select Case True

                    Case TypeOf ctrl Is Ctl_GcColorText '// GcTextボックス（独自）

                        ' The count check comes first so that Item(0) is never read on a box that
                        ' has no side buttons.
                        If CType(ctrl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If CType(ctrl, Ctl_GcColorText).SideButtons.Item(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                '// ドラッグアンドドロップによる入力有効化
                                CType(ctrl, Ctl_GcColorText).DropDown.AllowDrop = True

                            End If
                        End If

                    ' Only Panel and GroupBox are searched further, one nesting level per
                    ' recursive call.
                    Case TypeOf ctrl Is Panel, TypeOf ctrl Is GroupBox
                        If ctrl.HasChildren = True Then
                            '子コントロールがある場合は再帰的に再度子コントロールの実行します。
                            Call InitChildCtrlAllowDrop(ctrl)

                        End If

                End Select
            Next
        Next

    End Sub

End Class
