' Loads a saved report condition into the form, checks the entered ranges and choices, and on the
' F10 key exports aggregated data to an Excel workbook. The F10 export runs in this order:
' FncErrCheck validates the input, a SaveFileDialog picks the path into m_joken.FilePath, any
' existing file there is deleted, and the template file is checked. A progress window then opens,
' GetData fills a new _dataSet, and MakeExcelDirect_Gokei or MakeExcelDirect_Cross writes the
' workbook, with m_joken.Syosiki choosing the total or cross layout in both GetData and the
' export. The value functions return 0 on success and -255 on failure. InitControl_FromJoken holds
' m_Syorityu True while it restores output and sort items, and SubChangeMode sets the panel and
' function-key states.
Partial Public Class TotalSummaryForm
    Inherits FRM_COM01_001
    ' メンバー定数宣言

    '周辺コントロール


    '出力テンプレート名称

#Region "条件ファイル反映"
    ''' <summary>
    ''' Copies every field of m_joken into the controls. Ret stays -255 unless all steps finish, so
    ''' a failure in DenpyoChanged or an exception returns -255 with the reason in PO_ErrMsg.
    ''' PO_ErrMsg is cleared first so the caller sees "" on success.
    ''' </summary>
    Private Function InitControl_FromJoken(ByRef PO_ErrMsg As String) As Integer
        Dim Ret As Integer = -255
        Dim wkCbo As Ctl_GcColorCombo

        Try
            PO_ErrMsg = ""

            With m_joken
                txtJokenNm.Text = .JokenNm
                cboSyosiki.SelectedIndex = .Syosiki
                cboDenpyo.SelectedIndex = .TaisyoDen

                ' Runs right after cboDenpyo is set and before the loops below read combo items; a
                ' negative result jumps to Exit_Function with Ret still -255 and PO_ErrMsg as
                ' DenpyoChanged left it.
                If DenpyoChanged(PO_ErrMsg) < 0 Then GoTo Exit_Function

                Dim i As Integer
                Dim ii As Integer

                ' Walks the four summary combos. Each combo is reset to index 0 and then moved to
                ' the first item whose Tag equals .Syukei(i); if .Syukei(i) is 7 and no item has
                ' Tag 7, the combo stays on index 0. Only i 0 to 2 have a total checkbox, and
                ' chkKaiSheet is set once, at i = 0.
                For i = 0 To 3
                    wkCbo = _summaryCombos(i)
                    wkCbo.SelectedIndex = 0
                    For ii = 0 To wkCbo.Items.Count - 1
                        If CInt(wkCbo.Items(ii).Tag) = .Syukei(i) Then
                            wkCbo.SelectedIndex = ii
                            Exit For
                        End If
                    Next

                    m_ctlChkCodeOn(i).Checked = .CodeOn(i)
                    If i <= 2 Then
                        _totalCheckBoxes(i).Checked = .GokeiOn(i)
                    End If
                    If i = 0 Then
                        chkKaiSheet.Checked = .KaiSheetOn
                    End If
                Next

                TaxIncludedCheck.Checked = .Zeikomi
                FK04.FK04_GetComboSelectIndex( _
                    cboZeiSyutuHou, _
                    .ZeiSyutuHou, _
                    True, _
                    0, _
                    0 _
                )

                ' The saved flag maps to combo index 1 for True and 0 for False.
                If .OyakoSyuyaku = True Then
                    ParentAggregateCombo.SelectedIndex = 1
                Else
                    ParentAggregateCombo.SelectedIndex = 0
                End If

                ' Invoked directly with Nothing for sender and e, before the saved output items
                ' are re-checked and appended to lstSelectItem below.
                btnAllKaijo_Click(Nothing, Nothing)

                ' Held True through the list and sort restores. It is reset below and again in
                ' Finally, so an exception or early exit also leaves it False.
                m_Syorityu = True

                ' For each saved output name, the first lstOutputItem entry with the same text is
                ' checked and the name is appended to lstSelectItem, so the saved order is kept.
                ' Saved names with no matching entry are skipped without notice.
                For i = 0 To .OutputItem.Count - 1
                    For ii = 0 To lstOutputItem.Items.Count - 1

                        If lstOutputItem.Items.Item(ii).ToString = .OutputItem.Item(i) Then

                            lstOutputItem.SetItemChecked(ii, True)

                            lstSelectItem.Items.Add(.OutputItem.Item(i))

                            ' Items that are 粗利率, contain 累計, or contain both 平均 and 単価 also make
                            ' a matching entry visible in all four sort combos.
                            If .OutputItem.Item(i) = "粗利率" Or .OutputItem.Item(i).IndexOf("累計") >= 0 Or (.OutputItem.Item(i).IndexOf("平均") >= 0 And .OutputItem.Item(i).IndexOf("単価") >= 0) Then
                                Dim j As Integer
                                Dim jj As Integer


                                For j = 0 To 3
                                    ' The sort entry index is the output list position plus 5; an
                                    ' output item at list index 3 reveals sort entry 8. This
                                    ' requires each sort combo to hold at least 6 + ii items.
                                    jj = 5 + ii
                                    m_ctlCboSortItem(j).Items.Item(jj).Visible = True
                                Next
                            End If

                            Exit For
                        End If

                    Next
                Next

                ' Sort items are matched on trimmed Tag text against the trimmed saved value; with
                ' no match the combo keeps its current selection. SortType "ASC" gives index 0,
                ' and any other value, including empty, gives index 1.
                For i = 0 To 3
                    For ii = 0 To m_ctlCboSortItem(i).Items.Count - 1
                        If m_ctlCboSortItem(i).Items(ii).Tag.ToString().Trim() = .SortItem(i).Trim Then
                            m_ctlCboSortItem(i).SelectedIndex = ii
                            Exit For
                        End If
                    Next

                    If .SortType(i) = "ASC" Then
                        m_ctlCboSortType(i).SelectedIndex = 0
                    Else
                        m_ctlCboSortType(i).SelectedIndex = 1
                    End If
                Next


                ' A loaded condition can be updated or deleted but not added again.
                btnJokenUpd.Enabled = True
                btnJokenDel.Enabled = True
                btnJokenAdd.Enabled = False

                m_Syorityu = False

            End With

            Ret = 0

Exit_Function:

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message names this class and method
            ' after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name

        Finally
            m_Syorityu = False

        End Try

        Return Ret
    End Function
#End Region

#Region "データ取得"
    ''' <summary>
    ''' Calls SetJoken before reading m_joken.Syosiki, then replaces _dataSet with an empty DataSet.
    ''' Syosiki 0 fills it through TotalModule.GetData_Gokei, and any other value through
    ''' MDL_LU42_Cross.GetData_Cross. Errors are shown here in Finally, so callers only test for a
    ''' negative result.
    ''' </summary>
    Private Function GetData() As Integer
        Dim ErrMsg As String = ""
        Dim Ret As Integer = -255

        Try
            If SetJoken(ErrMsg) < 0 Then
                GoTo Exit_Function
            End If

            ' Disposes the previous result so repeated exports do not keep old tables.
            If _dataSet IsNot Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If

            _dataSet = New DataSet

            If m_joken.Syosiki = 0 Then
                If TotalModule.GetData_Gokei(_dataSet, ErrMsg) < 0 Then
                    GoTo Exit_Function
                End If
            Else
                If MDL_LU42_Cross.GetData_Cross(_dataSet, ErrMsg) < 0 Then
                    GoTo Exit_Function
                End If
            End If

            Ret = 0

Exit_Function:

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, _
                                "合計集計表", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If

        End Try

        Return Ret
    End Function
#End Region

#Region "入力チェック"
    ''' <summary>
    ''' Validates the screen before export. Most failures show their own message box and jump out
    ''' with ErrMsg empty. Only the date-range failure goes through ErrMsg, and that path re-enables
    ''' the form here. Returns 0 only when every check passes.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim ErrMsg As String = ""
        Dim Ret As Integer = -255

        Dim wkSyukei1 As Integer
        Dim wkSyukei2 As Integer
        Dim wkSyukei3 As Integer
        Dim wkSyukei4 As Integer

        Dim wkSortItem1 As Integer
        Dim wkSortItem2 As Integer
        Dim wkSortItem3 As Integer
        Dim wkSortItem4 As Integer

        Try
            txtJokenNm.Text = txtJokenNm.Text
            ' The trimmed text is later used as the save dialog's initial directory.
            DirectoryNameText.Text = DirectoryNameText.Text.Trim

            ' A plain string comparison, so the check holds only when both ends are typed in the
            ' same fixed-width form.
            If txtDenYmdFr.Text.Trim <> "" And txtDenYmdTo.Text.Trim <> "" Then
                If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                    Me.ActiveControl = txtDenYmdTo
                    ErrMsg = "伝票日付の範囲指定が不正です"
                    GoTo Exit_Function
                End If
            End If


            ' Codes are compared as strings; "9" to "010" is rejected because "9" sorts after
            ' "010", even though 9 is less than 10.
            If txtTokskCdFr.Text <> "" And txtTokskCdTo.Text <> "" Then
                If txtTokskCdFr.Text > txtTokskCdTo.Text Then
                    Me.ActiveControl = txtTokskCdTo
                    MessageBox.Show( _
                                    Me.lblTokskTitle.Text & "の範囲指定が不正です", _
                                    "合計集計表", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation _
                    )
                    GoTo Exit_Function
                End If
            End If


            If txtHinCdFr.Text <> "" And txtHinCdTo.Text <> "" Then
                If txtHinCdFr.Text > txtHinCdTo.Text Then
                    Me.ActiveControl = txtHinCdTo
                    MessageBox.Show( _
                                    "商品の範囲指定が不正です", _
                                    "合計集計表", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation _
                    )
                    GoTo Exit_Function
                End If
            End If

            ' For Tag 0 (total layout), index 0 means no selection. Items must be filled from the
            ' top down and may not repeat.
            If CInt(cboSyosiki.SelectedItem.Tag) = 0 Then
                wkSyukei1 = AggregateCombo1.SelectedIndex
                wkSyukei2 = AggregateCombo2.SelectedIndex
                wkSyukei3 = AggregateCombo3.SelectedIndex
                wkSyukei4 = AggregateCombo4.SelectedIndex

                If wkSyukei1 = 0 And (wkSyukei2 > 0 Or wkSyukei3 > 0 Or wkSyukei4 > 0) Then
                    Me.ActiveControl = AggregateCombo1
                    MessageBox.Show( _
                                    "集計項目は上から選択してください", _
                                    "合計集計表", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation _
                    )
                    GoTo Exit_Function
                End If

                If wkSyukei2 = 0 And (wkSyukei3 > 0 Or wkSyukei4 > 0) Then
                    Me.ActiveControl = AggregateCombo2
                    MessageBox.Show( _
                                    "集計項目は上から選択してください", _
                                    "合計集計表", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation _
                    )
                    GoTo Exit_Function
                End If

                If wkSyukei3 = 0 And wkSyukei4 > 0 Then
                    Me.ActiveControl = AggregateCombo3
                    MessageBox.Show( _
                                    "集計項目は上から選択してください", _
                                    "合計集計表", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation _
                    )
                    GoTo Exit_Function
                End If

                ' The first item is compared without a >0 guard. When all four combos are 0, the
                ' top-down checks pass but 0 = 0 fails here, so at least the first item must be
                ' chosen.
                If wkSyukei1 = wkSyukei2 Or _
                    wkSyukei1 = wkSyukei3 Or _
                    wkSyukei1 = wkSyukei4 Then

                    Me.ActiveControl = AggregateCombo1
                    MessageBox.Show( _
                                    "集計項目が重複しています", _
                                    "合計集計表", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation _
                    )
                    GoTo Exit_Function
                End If

                If wkSyukei2 <> 0 And (wkSyukei2 = wkSyukei3 Or _
                    wkSyukei2 = wkSyukei4) Then
                    Me.ActiveControl = AggregateCombo2
                    MessageBox.Show( _
                                    "集計項目が重複しています", _
                                    "合計集計表", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation _
                    )
                    GoTo Exit_Function
                End If

                If wkSyukei3 <> 0 And wkSyukei3 = wkSyukei4 Then
                    Me.ActiveControl = AggregateCombo3
                    MessageBox.Show( _
                                    "集計項目が重複しています", _
                                    "合計集計表", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation _
                    )
                    GoTo Exit_Function
                End If

            Else
                ' For other layouts only the first two combos are compared; equal indexes,
                ' including both 0, are rejected.
                If AggregateCombo1.SelectedIndex = AggregateCombo2.SelectedIndex Then
                    Me.ActiveControl = AggregateCombo2
                    MessageBox.Show( _
                                    "集計項目が重複しています", _
                                    "合計集計表", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation _
                    )
                    GoTo Exit_Function
                End If
            End If

            If lstSelectItem.Items.Count = 0 Then
                Me.ActiveControl = lstOutputItem
                MessageBox.Show( _
                                "出力項目を１つ以上選択してください", _
                                "合計集計表", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation _
                )
                GoTo Exit_Function
            End If

            Dim idx As Integer

            ' Any sort combo with no selection (-1) is set to 0 so the checks below treat it as
            ' empty.
            For idx = 0 To 3
                If m_ctlCboSortItem(idx).SelectedIndex < 0 Then
                    m_ctlCboSortItem(idx).SelectedIndex = 0
                End If
            Next

            wkSortItem1 = cboSortItem1.SelectedIndex
            wkSortItem2 = cboSortItem2.SelectedIndex
            wkSortItem3 = cboSortItem3.SelectedIndex
            wkSortItem4 = cboSortItem4.SelectedIndex

            ' With no sort choice at all, defaults are filled in: sort 1 gets index 1, and sorts 2
            ' to 4 get indexes 2 to 4 only when the matching aggregation combo is set. The wk
            ' values stay 0, so the later checks pass.
            If wkSortItem1 = 0 And wkSortItem2 = 0 And wkSortItem3 = 0 And wkSortItem4 = 0 Then
                cboSortItem1.SelectedIndex = 1

                If AggregateCombo2.SelectedIndex > 0 Then
                    cboSortItem2.SelectedIndex = 2
                End If

                If AggregateCombo3.SelectedIndex > 0 Then
                    cboSortItem3.SelectedIndex = 3
                End If

                If AggregateCombo4.SelectedIndex > 0 Then
                    cboSortItem4.SelectedIndex = 4
                End If

            Else

                ' The same top-down rule as the aggregation combos: an empty level may not sit
                ' above a filled one.
                If wkSortItem1 = 0 And (wkSortItem2 > 0 Or wkSortItem3 > 0 Or wkSortItem4 > 0) Then
                    Me.ActiveControl = cboSortItem1
                    MessageBox.Show( _
                                    "並び順は上から選択してください", _
                                    "合計集計表", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation _
                    )
                    GoTo Exit_Function
                End If

                If wkSortItem2 = 0 And (wkSortItem3 > 0 Or wkSortItem4 > 0) Then
                    Me.ActiveControl = cboSortItem2
                    MessageBox.Show( _
                                    "並び順は上から選択してください", _
                                    "合計集計表", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation _
                    )
                    GoTo Exit_Function
                End If

                If wkSortItem3 = 0 And wkSortItem4 > 0 Then
                    Me.ActiveControl = cboSortItem3
                    MessageBox.Show( _
                                    "並び順は上から選択してください", _
                                    "合計集計表", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation _
                    )
                    GoTo Exit_Function
                End If
            End If

            ' The >0 guards let several empty (0) levels coexist, and the top-down checks above
            ' keep them at the bottom. Any repeated non-zero index is rejected, and focus returns
            ' to the first sort combo.
            If (wkSortItem1 > 0 And (wkSortItem1 = wkSortItem2 Or wkSortItem1 = wkSortItem3 Or wkSortItem1 = wkSortItem4)) Or _
                    (wkSortItem2 > 0 And (wkSortItem2 = wkSortItem3 Or wkSortItem2 = wkSortItem4)) Or _
                    (wkSortItem3 > 0 And wkSortItem3 = wkSortItem4) Then
                Me.ActiveControl = cboSortItem1
                MessageBox.Show( _
                                "並び順が重複しています", _
                                "合計集計表", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation _
                )
                GoTo Exit_Function

            End If

            Ret = 0

' Reached by GoTo. ErrMsg is cleared after display so Finally does not show it a second time.
Exit_Function:
            If ErrMsg <> "" Then
                Enabled = True : Me.Cursor = Cursors.Default
                MessageBox.Show(ErrMsg, _
                                "合計集計表", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                ErrMsg = ""
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, _
                                "合計集計表", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If

        End Try

        Return Ret
    End Function
#End Region

#Region "モード変更"
    ''' <summary>
    ''' InitErr hides pnl1 and marks F5 to F11 out of use. Init shows pnl1, leaves only F10 usable,
    ''' and focuses the condition name. Other values only produce an error message. m_mode is
    ''' recorded after the Select.
    ''' </summary>
    Private Sub SubChangeMode( _
        ByVal PI_Mode As MyMode _
        )

        Dim ErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = txtJokenNm

                Case Else
                    ErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & CStr(PI_Mode) & _
                             "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

Exit_Function:

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, _
                                "合計集計表", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

#End Region

#Region "ファンクションキー制御"
    ''' <summary>
    ''' Left empty, so F5 does nothing on this form; F6, F8, F9 and F11 below are likewise empty.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub


    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Disables the form and shows a wait cursor first. Every Exit Sub below still passes through
    ''' Finally, which closes the progress window, re-enables the form and shows any ErrMsg.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim ErrMsg As String = ""

        Try
            Enabled = False : Me.Cursor = Cursors.WaitCursor '利便性向上

            ' FncErrCheck shows its own messages, so ErrMsg stays empty on this path.
            If FncErrCheck() < 0 Then
                Exit Sub
            End If


            ' The operation log is written before the save dialog, so a cancelled dialog is still
            ' logged.
            FK01.FK01_WriteOpeLog("エクセル", "伝票日付: " & Me.txtDenYmdFr.Text & " ～ " & Me.txtDenYmdTo.Text & ", 事業所コード: " & Me.BusinessUnitCombo.Text)

            Using dlgFile As New SaveFileDialog

                'ファイル名
                dlgFile.FileName = txtJokenNm.Text

                'ファイルの初期表示ディレクトリ
                If DirectoryNameText.Text <> "" Then
                    dlgFile.InitialDirectory = DirectoryNameText.Text
                Else
                    dlgFile.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
                End If

                'ファイルフィルタ 
                dlgFile.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"

                'ファイルフィルタインデックス
                dlgFile.FilterIndex = 1

                'タイトル設定
                dlgFile.Title = "保存先のファイルを指定してください"

                '「ファイル名を指定してファイルを開く」ダイアログを表示する
                If dlgFile.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    '選択されなかった場合は、終了
                    Exit Sub
                End If

                ' This path is reused for the delete below and by both workbook writers.
                m_joken.FilePath = dlgFile.FileName
            End Using

            '既存ファイルを削除 (ファイルロック等を避けるため)
            Try
                ' File.Delete does not throw when the file is missing. It does fail if the file is
                ' open elsewhere, and the export then stops with the reason.
                System.IO.File.Delete(m_joken.FilePath)

            Catch ex As Exception
                ErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try


            ' A non-zero result means the template at the Excel directory plus m_ExcelTemplateNm
            ' was not found.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            ' The progress window is created just before data retrieval, with three stage
            ' captions, and Finally closes it.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ確認中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)


            ' GetData reports its own errors, so there is only a silent exit here.
            If GetData() < 0 Then
                Exit Sub
            End If

            ' An empty first table stops the export. Any earlier file at the chosen path has
            ' already been deleted, and no new file is written.
            If _dataSet.Tables(0).Rows.Count = 0 Then
                ErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            ' Uses the same Syosiki switch as GetData, so the table shape matches the writer.
            If CInt(m_joken.Syosiki) = 0 Then
                If MakeExcelDirect_Gokei(_dataSet, m_joken.FilePath, ErrMsg) < 0 Then
                    Exit Sub
                End If
            Else
                If MakeExcelDirect_Cross(_dataSet, m_joken.FilePath, ErrMsg) < 0 Then
                    Exit Sub
                End If
            End If

            Enabled = True : Me.Cursor = Cursors.Default '利便性向上

Exit_Function:

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name

        Finally
            Try
                ' Closing the progress window is wrapped so that a failure there cannot skip
                ' re-enabling the form or showing ErrMsg.
                If Not m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch exIgnore As Exception
            End Try
            Enabled = True : Me.Cursor = Cursors.Default '利便性向上
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, _
                                "合計集計表", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub


    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region

End Class
