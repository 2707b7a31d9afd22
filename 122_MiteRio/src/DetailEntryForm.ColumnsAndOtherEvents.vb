' Manages the output-item spread sheet's columns: moving a column right, adding a column, and
' deleting one, with every layout change clearing the saved width entry for the current condition.
' Double-clicks and menu items reuse the button handlers by calling them with Nothing arguments.
' The condition combo's own dropdown is replaced by a modal dialog, and JokenSelectChanged then
' loads default or user conditions and sets which save buttons are enabled. Every handler collects
' any exception text in a local string and shows it once from its Finally block.
Partial Public Class DetailEntryForm
    Inherits System.Windows.Forms.Form

#Region "Enum"
    ''' <summary>
    ''' Six tab identifiers in declaration order, so General is 0 and Insatu is 5.
    ''' </summary>
    Private Enum enmTab
        General
        Koumoku
        Kihon
        Meisai
        Sonota
        Insatu
    End Enum
#End Region

#Region "ボタンクリック時処理"

#Region "列移動（左・右）"

    ''' <summary>
    ''' 右へボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnMoveRight_Click(sender As Object, e As EventArgs) Handles btnMoveRight.Click

        ' An empty string means no error, so the Finally block shows a warning only after a
        ' failure or a message set inside Try.
        Dim m_strErrMsg As String = ""

        Try

            With Me.spdOutputItem.ActiveSheet
                ' Despite its name, this holds the active column index.
                Dim nowRowOrder = .ActiveColumnIndex
                ' The last column cannot move further right. Exit Sub still runs Finally, which
                ' shows nothing here, and it skips ClearIniWidth, so the saved widths are kept.
                If nowRowOrder = .ColumnCount - 1 Then
                    Exit Sub
                End If
                .MoveColumn(nowRowOrder, nowRowOrder + 1, True)
                ' The active cell follows the moved column so repeated clicks keep moving the same
                ' column, e.g. from column 2 to 3, then to 4.
                .SetActiveCell(.ActiveRowIndex, nowRowOrder + 1)
            End With

            '初期幅情報を削除
            ClearIniWidth()

        Catch ex As Exception
            ' Frame 0 is this handler's own frame, so the message ends with this class and method
            ' name.
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            m_strErrMsg = ex.Message & vbCrLf & _
                            vbCrLf & _
                            stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                            stFrame.GetMethod.Name
        Finally
            If m_strErrMsg <> "" Then
                MessageBox.Show(m_strErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

#Region "列追加・削除"
    ''' <summary>
    ''' 項目出力タブ：列追加クリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAddColumn_Click(sender As Object, e As EventArgs) Handles btnAddColumn.Click

        Dim m_strErrMsg As String = ""

        Try

            With Me.spdOutputItem.ActiveSheet
                ' The new column goes just right of the active one, e.g. active column 2 inserts
                ' at index 3.
                Dim addIndex As Integer = .ActiveColumnIndex + 1
                ' This skips the insert when no column is active (index -1). ClearIniWidth below
                ' still runs either way.
                If .ActiveColumnIndex >= 0 And .ActiveColumnIndex <= .ColumnCount - 1 Then
                    .AddColumns(addIndex, 1)

                    ' Each row of the new column gets an empty text and tag, so the column holds
                    ' no item until one is assigned.
                    For intR As Integer = 0 To .RowCount - 1
                        .Cells(intR, addIndex).Text = ""
                        .Cells(intR, addIndex).Tag = ""
                    Next

                    ' The delete button is enabled only while more than two columns exist, e.g.
                    ' growing from 2 to 3 columns enables it.
                    If .ColumnCount <= 2 Then
                        btnDelColumn.Enabled = False
                    Else
                        btnDelColumn.Enabled = True
                    End If

                End If
            End With

            ClearIniWidth()

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            m_strErrMsg = ex.Message & vbCrLf & _
                            vbCrLf & _
                            stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                            stFrame.GetMethod.Name
        Finally
            If m_strErrMsg <> "" Then
                MessageBox.Show(m_strErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 項目出力タブ：列削除クリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelColumn_Click(sender As Object, e As EventArgs) Handles btnDelColumn.Click

        Dim m_strErrMsg As String = ""

        Try

            ' Answering No leaves both the sheet and the saved widths untouched.
            If MessageBox.Show("選択中の列を削除してもよろしいですか", "発注明細表", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                With Me.spdOutputItem.ActiveSheet
                    ' A sheet with no active column skips removal, but the button state is still
                    ' recomputed.
                    If .ActiveColumnIndex >= 0 Then
                        .RemoveColumns(.ActiveColumnIndex, 1)
                    End If
                    ' This is the same two-column threshold as in btnAddColumn_Click, so both
                    ' handlers leave the button in a consistent state.
                    If .ColumnCount <= 2 Then
                        btnDelColumn.Enabled = False
                    Else
                        btnDelColumn.Enabled = True
                    End If
                End With

                ClearIniWidth()

            End If

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            m_strErrMsg = ex.Message & vbCrLf & _
                            vbCrLf & _
                            stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                            stFrame.GetMethod.Name
        Finally
            If m_strErrMsg <> "" Then
                MessageBox.Show(m_strErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

#End Region

#Region "ボタンクリック以外のイベント"

    ''' <summary>
    ''' 出力項目のセルをダブルクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdOutputItem_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdOutputItem.CellDoubleClick
        '選択中の行がヘッダでない場合
        If Not e.ColumnHeader And Not e.RowHeader Then
            ' Clicks on row or column headers are excluded, so only a body cell opens the output
            ' selection.
            Call btnSelectOutput_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' メニュー『変更』クリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuItemChange_Click(sender As Object, e As EventArgs) Handles menuItemChange.Click
        Call btnSelectOutput_Click(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' The context menu reuses the button handler, passing Nothing for sender and event args.
    ''' </summary>
    Private Sub menuItemToLeft_Click(sender As Object, e As EventArgs) Handles menuItemToLeft.Click
        Call btnMoveLeft_Click(Nothing, Nothing)
    End Sub

    Private Sub menuItemToRight_Click(sender As Object, e As EventArgs) Handles menuItemToRight.Click
        Call btnMoveRight_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' 出力項目・書式の幅を初期設定に戻す為の幅保存iniからのデータ削除
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearIniWidth()

        Dim m_strErrMsg As String = ""

        Try

            ' The key is built from the current condition name, e.g. condition A gives 発注明細表_A_幅,
            ' so each condition has its own width entry and only the current one is affected.
            Call Com05_IniSet(gstrMyPgIniFullPath, "発注明細表_" & m_Joken.JokenNm & "_幅", Nothing, "")

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            m_strErrMsg = ex.Message & vbCrLf & _
                            vbCrLf & _
                            stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                            stFrame.GetMethod.Name
        Finally
            If m_strErrMsg <> "" Then
                MessageBox.Show(m_strErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    Private Sub btnShowDesignXls_Click(sender As Object, e As EventArgs) Handles btnShowDesignXls.Click
        Dim m_strErrMsg As String = ""

        Try
            ' The workbook opens only when the sheet-name box is not blank after trimming. The
            ' path joins the Excel directory and template name with a backslash.
            If Trim(txtDesignSheetNm.Text) <> "" Then
                COM08_OpenFile(gstrXlsDirNm & "\" & m_ExcelTemplateNm)
            End If
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            m_strErrMsg = ex.Message & vbCrLf & _
                            vbCrLf & _
                            stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                            stFrame.GetMethod.Name
        Finally
            If m_strErrMsg <> "" Then
                MessageBox.Show(m_strErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub cboJoken_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening
        Dim m_strErrMsg As String = ""
        Dim fJoken As FRM_FK12_002 = Nothing

        Try

            ' This cancels the combo's own list, so the modal dialog below is the only way to pick
            ' a condition.
            e.Cancel = True

            ' The dialog receives the current combo text and the default-condition list.
            fJoken = New FRM_FK12_002(cboJoken.Text, m_defaultJoken)

            If fJoken.ShowDialog(Me) = DialogResult.OK Then
                JokenSelectChanged(fJoken.m_SelectedNm)
            End If

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            m_strErrMsg = ex.Message & vbCrLf & _
                            vbCrLf & _
                            stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                            stFrame.GetMethod.Name
        Finally
            ' The dialog is disposed after OK, cancel, or an exception alike.
            If Not fJoken Is Nothing Then
                fJoken.Dispose()
                fJoken = Nothing
            End If
            If m_strErrMsg <> "" Then
                MessageBox.Show(m_strErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub JokenSelectChanged(ByVal PI_JokenNm As String)

        Dim m_strErrMsg As String = ""

        Try

            ' The combo is rebuilt to hold only the chosen name, so index 0 below is always that
            ' name.
            cboJoken.Items.Clear()

            cboJoken.AddList(PI_JokenNm, "")

            cboJoken.SelectedIndex = 0

            ' A default condition may only be saved under a new name. A user condition also
            ' enables overwrite and delete.
            If CheckIsDefaultJoken(cboJoken.SelectedItem.Text, m_defaultJoken) = True Then
                ' On failure this returns before the buttons or detail conditions change. Finally
                ' then shows any message left in m_strErrMsg.
                If SetDefaultJoken(cboJoken.SelectedItem.Text, m_strErrMsg) < 0 Then
                    Exit Sub
                End If
                btnHozonUwagaki.Enabled = False
                btnHozonNamae.Enabled = True
                btnHozonSakujo.Enabled = False
            Else
                If SetUserJoken(cboJoken.SelectedItem.Text, m_strErrMsg) < 0 Then
                    ' If a user condition fails to load, the code falls back to the first default.
                    ' The nested call shows its own errors, and this call's Finally shows this
                    ' one's. Recursion stops there because the default branch never recurses.
                    JokenSelectChanged(m_defaultJoken(0))
                    Exit Sub
                End If
                btnHozonUwagaki.Enabled = True
                btnHozonNamae.Enabled = True
                btnHozonSakujo.Enabled = True
            End If

            ' Detail conditions are fetched only after the default or user condition loaded
            ' successfully.
            Call GetSyosaiJoken(m_strErrMsg)

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            m_strErrMsg = ex.Message & vbCrLf & _
                            vbCrLf & _
                            stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                            stFrame.GetMethod.Name
        Finally
            If m_strErrMsg <> "" Then
                MessageBox.Show(m_strErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 【受け】コントロールの子コントロールのドロップを許可
    ''' </summary>
    ''' <param name="PI_Container">対象コントロール配列</param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        Dim i As Integer
        ' Each passed container is scanned. The recursive call below passes a single container.
        For i = 0 To PI_Container.Length - 1
            For Each T_Ctrl As Control In PI_Container(i).Controls
                ' Select Case True runs only the first branch whose TypeOf test matches. Controls
                ' of any other type are skipped.
                Select Case True
                    Case TypeOf T_Ctrl Is Ctl_GcColorText
                        'サイドボタン有り（検索ボタン有り.Panel配下以外可能性あり）
                        With DirectCast(T_Ctrl, Ctl_GcColorText)
                            'サイドボタンが表示されている場合のみ有効
                            If .SideButtons.Count > 0 Then
                                ' Drop is enabled on the dropdown only when the first side button
                                ' exists and is visible.
                                If .SideButtons(0).Visible Then
                                    .DropDown.AllowDrop = True
                                End If
                            End If
                        End With
                    Case TypeOf T_Ctrl Is Panel, TypeOf T_Ctrl Is GroupBox
                        '子コントロールがいる場合（複数項目グループ）は再帰処理
                        If T_Ctrl.HasChildren Then
                            ' Recursion follows nested panels and group boxes to any depth. Empty
                            ' ones are skipped.
                            Call InitChildCtrlAllowDrop(T_Ctrl)
                        End If

                End Select
            Next

        Next
    End Sub

#End Region

End Class
