' Handles three function keys of the supplier registration screen and validates the supplier grid
' before it is saved. F9 confirms, logs and deletes the supplier shown in the single-record panel.
' F10 opens a modal list form. F11 either copies the active grid row into a new row or starts a
' new record under a code chosen in a dialog, depending on m_curTaisyo. FncErrCheckItiran walks
' the grid rows and calls the two sub-account checks, which share the m_targetHjo field with
' FindSameHjoIdx; every check returns 0 to pass and -255 to stop, and shows its own message.
Option Explicit On

Partial Public Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

#Region "メンバー変数"

    '各種ｶﾗﾑ番号(変更フラグ、削除フラグ、コード、名称、略称、検索キー)
#End Region

#Region "F9"
    '-----------------------------------------------------------------------------------------------
    'メソッド名 SubF9Syori
    'メソッド説明
    '[機能]  F9押下時の処理
    '[備考]
    '-----------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()
        ' Collects any error text; the Finally block shows it once, whichever path the method
        ' leaves by.
        Dim strMSGG As String = ""

        Try

            'メッセージを表示します。
            If MessageBox.Show("表示中の仕入先を削除してもよろしいですか？", "仕入先登録", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                ' The prompt defaults to No (Button2), so pressing Enter cancels; focus goes back
                ' to the first name box and nothing is deleted.
                Me.ActiveControl = txtNm1
                Exit Sub
            End If

            ' The form is locked and shows a wait cursor while the delete runs; the Finally block
            ' always unlocks it and restores the cursor, even on the early Exit Sub below.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The operation log entry is written before the delete is tried, so it is recorded
            ' even if the delete then fails.
            FK01_WriteOpeLog("削除", "仕入先コード: " + txtCd.Text)
            '削除処理
            If MDL_M42_Main.m_clsSirsk.FncDelete(txtCd.Text, True, strMSGG) < 0 Then
                ' A negative result stops here; whatever text the delete call left in strMSGG is
                ' shown by the Finally block.
                Exit Sub
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Only reached when the delete succeeded; the single-record panel is then shown with
            ' an empty code.
            ShowKobetuPanel("")

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Builds the message from the exception text plus the declaring type and name of the
            ' method in stack frame 0.
            strMSGG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' Runs on every exit path, whether or not the delete was reached.
            Ani_ProgressRev1.EndDsp()

            'エラーがあれば、表示します。
            If strMSGG <> "" Then
                MessageBox.Show(strMSGG, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#Region "F10"
    '-----------------------------------------------------------------------------------------------
    'メソッド名 SubF10Syori
    'メソッド説明
    '[機能]  F10押下時の処理
    '[備考]
    '-----------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()
        ' A new instance is made for each key press and disposed after the modal dialog closes.
        Dim frm相殺先一覧取得 As FRM_M42_002 = New FRM_M42_002()
        ' The F10 button stays in the in-use state only while the dialog is open, then goes back
        ' to usable.
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
        frm相殺先一覧取得.ShowDialog(Me)
        frm相殺先一覧取得.Dispose()
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
        Return
    End Sub
#End Region

#Region "F11"
    '-----------------------------------------------------------------------------------------------
    'メソッド名 SubF11Syori
    'メソッド説明
    '[機能]  F11押下時の処理
    '[備考]
    '-----------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()
        Dim strMSGG As String = ""
        Dim frm次コード指定 As FRM_M42_004 = Nothing

        Try

            ' Grid mode (Itiran) copies a row inside the sheet; single-record mode (Kobetu) asks
            ' for a new code and turns the panel into a new record.
            Select Case Me.m_curTaisyo
                Case enmTaisyo.Itiran

                    With spdMaster.ActiveSheet

                        ' The last sheet row is the blank entry row, so there is nothing to copy
                        ' from it.
                        If .ActiveRowIndex = .RowCount - 1 Then    '最終行なら何もしない
                            Exit Sub
                        End If

                        ' The open cell editor is closed first so that any pending edit is not
                        ' carried over while cells are overwritten.
                        HideEditor(True)

                        ' The copy lands in the trailing blank row at index RowCount - 1, the row
                        ' the validation loop leaves out; for example, with 10 rows and row 3
                        ' active, row 3 is copied into row 9.
                        Dim intNewRow As Integer = .RowCount - 1   '追加する新規行より１行下のindex
                        Dim intOldRow As Integer = .ActiveRowIndex
                        Dim intCol As Integer

                        ' Columns 2 through 84 are copied; columns 0 and 1 and anything above 84
                        ' are not copied and keep what the target row already held.
                        For intCol = 2 To 84
                            .Cells(intNewRow, intCol).Value = .Cells(intOldRow, intCol).Value
                        Next
                        ' The lock state of the copied row is set for that single row before
                        ' another row is added below it.
                        If SetSpdCellLock(intNewRow, intNewRow, strMSGG) < 0 Then
                            Exit Sub
                        End If

                        ' SpdAddRow is called after the copy, so the copied row is followed by
                        ' another row; a negative result ends the copy without changing the mode.
                        If Me.SpdAddRow() < 0 Then
                            Exit Sub
                        End If


                        ' The row header is coloured to mark the copied row as changed.
                        .RowHeader.Rows(intNewRow).BackColor = gcolorChangeRow
                        ' The sheet is first scrolled with column 6 at the top-left and then moved
                        ' to column 1 with nearest positioning, so the new row ends up in view.
                        Me.spdMaster.ActiveSheet.SetActiveCell(intNewRow, 6)
                        Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                        Me.spdMaster.ActiveSheet.SetActiveCell(intNewRow, 1)
                        Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                        ' The editor and the help text open on column 2 of the new row, which the
                        ' validation loop treats as the code.
                        ShowEditor(intNewRow, 2)
                        ShowSetumei(intNewRow, 2)
                    End With
                    SubChangeMode(MyMode.ItiranChanged)

                Case enmTaisyo.Kobetu

                    ' The dialog starts with the current code already filled in.
                    frm次コード指定 = New FRM_M42_004()
                    frm次コード指定.txtNewSirskCd.Text = txtCd.Text
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)
                    ' Any result other than OK disposes the dialog, frees the F11 button and
                    ' leaves the record unchanged.
                    If (frm次コード指定.ShowDialog(Me) <> Windows.Forms.DialogResult.OK) Then
                        frm次コード指定.Dispose()
                        frm次コード指定 = Nothing
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                        Exit Sub
                    End If

                    'モード切替
                    lblMode.Text = "新規"
                    lblMode.BackColor = gcolorModeNew

                    ' The code chosen in the dialog becomes the new record's code; the maintenance
                    ' date and the input person are cleared and the update count is reset to "0回".
                    txtCd.Text = frm次コード指定.txtNewSirskCd.Text
                    lblMntYmd.Text = ""
                    lblInpman.Text = ""
                    lblCnter.Text = "0回"

                    ' The variable is set to Nothing right after disposing so that the Finally
                    ' block does not dispose the dialog a second time.
                    frm次コード指定.Dispose()
                    frm次コード指定 = Nothing

                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Me.ActiveControl = txtNm1

                    '個別モードの処理
                    SubChangeMode(MyMode.KobetuAdd)
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSGG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMSGG <> "" Then
                MessageBox.Show(strMSGG, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Disposes the dialog only if an exception left it alive.
            If Not frm次コード指定 Is Nothing Then
                frm次コード指定.Dispose()
                frm次コード指定 = Nothing
            End If
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Returns 0 when every changed or new row passes, or -255 when a check fails, the user answers
    ''' No, or an exception occurs. On failure the Finally block focuses the offending cell when one
    ''' was set and shows the message. The final row (RowCount - 1) is never checked.
    ''' </summary>
    Private Function FncErrCheckItiran() As Integer
        Dim msgFncN As String = ""
        Dim intRtn As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim i_RowIndx As Integer
        Dim intTrkNum As Integer
        Dim intTZcnt As Integer
        Dim blnNmk As Boolean
        Dim blnCheck As Boolean      '相殺先チェックするかどうか
        ' Codes already accepted in this pass, used to catch the same code entered twice in one
        ' save.
        Dim curCd As List(Of String) = New List(Of String)
        Dim csSirsk As CLS_M42_Sirsk = New CLS_M42_Sirsk(gcnnMain)
        ' Grows as rows are checked, so each sub-account check only sees earlier rows and the
        ' current one.
        Dim lstHjo As List(Of hjoCheck) = New List(Of hjoCheck)     '1度の登録で同じ補助・奉行取引先として使われている場合警告
        ' An exception does not jump to errExit, but control falls through to it after End Try, so
        ' exceptions also return -255.
        Const C_FNC_RTN_ERR As Integer = -255

        Try

            With Me.spdMaster.ActiveSheet

                ' Rows are checked top to bottom, and the first failing check stops the whole
                ' pass.
                For i_RowIndx = 0 To .RowCount - 2

                    blnNmk = False
                    blnCheck = False
                    ' A row with an empty m_trkCol cell goes through the code checks below; if it
                    ' is also marked for deletion it is skipped.
                    If .Cells(i_RowIndx, Me.m_trkCol).Text = "" Then
                        If CBool(.Cells(i_RowIndx, Me.m_delCol).Value) Then
                            Continue For
                        Else
                            blnNmk = True
                        End If

                        If .Cells(i_RowIndx, Me.m_cdCol).Text = "" Then
                            'コード必須入力
                            msgFncN = "仕入先ｺｰﾄﾞを入力して下さい。"
                            intErrRow = i_RowIndx
                            intErrCol = Me.m_cdCol
                            GoTo errExit
                        End If

                        'コードが99999999999999だった場合
                        If .Cells(i_RowIndx, Me.m_cdCol).Text = "99999999999999" Then
                            ' This exact code is refused outright, before any database lookup.
                            msgFncN = "99999999999999 はシステムで使用するため登録できません"
                            intErrRow = i_RowIndx
                            intErrCol = Me.m_cdCol
                            GoTo errExit
                        End If

                        '既登録データの重複をチェックします
                        intRtn = csSirsk.GetOneSirsk(.Cells(i_RowIndx, Me.m_cdCol).Text, msgFncN, MstDef.defFindSiyoKbn.All)
                        ' In the result of GetOneSirsk, 0 means the code already exists and is
                        ' refused; a negative value is a lookup failure whose text is already in
                        ' msgFncN; any other value passes.
                        If intRtn < 0 Then
                            GoTo errExit
                        ElseIf intRtn = 0 Then
                            msgFncN = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf _
                                    & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf _
                                    & vbCrLf _
                                    & "画面に同じｺｰﾄﾞの仕入先が表示されていない場合は条件に一致しないか、他の端末で登録された可能性があります。" & vbCrLf _
                                    & "一度、画面を閉じてから再度開いてください。"
                            intErrRow = i_RowIndx
                            intErrCol = Me.m_cdCol
                            GoTo errExit
                        End If

                        '大文字・小文字だけ違う既存データがないかをチェックします
                        intRtn = m_clsSirsk.CheckCd_Lower(.Cells(i_RowIndx, Me.m_cdCol).Text, msgFncN)
                        ' -100 means a stored code differs only in letter case; it is then given
                        ' its own message and the code cell as the error position. Any other
                        ' negative value keeps the message from CheckCd_Lower and has no cell to
                        ' focus.
                        If intRtn < 0 Then
                            If intRtn = -100 Then
                                msgFncN = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                                intErrRow = i_RowIndx
                                intErrCol = Me.m_cdCol
                            End If
                            GoTo errExit
                        End If

                        '上で登録済みの仕入れコード内での重複をチェックします
                        For intTZcnt = 0 To curCd.Count - 1
                            ' The stored codes are trimmed and lowercased, but the current cell is
                            ' only lowercased; for example "ab01" and then "AB01" both become
                            ' "ab01", so the second row is refused.
                            If curCd.Item(intTZcnt).Trim.ToLower = .Cells(i_RowIndx, Me.m_cdCol).Text.ToLower Then
                                msgFncN = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されています。" & vbCrLf _
                                                       & "同じｺｰﾄﾞで登録する事は出来ません。"
                                intErrRow = i_RowIndx
                                intErrCol = Me.m_cdCol
                                GoTo errExit
                            End If
                        Next
                        ' The code is recorded only after it has passed every check, so a failing
                        ' row is never compared against itself.
                        curCd.Add(.Cells(i_RowIndx, Me.m_cdCol).Text)

                        '補助科目重複チェック
                        If m_canUseYayoi Or m_canUseBugyo_i Or m_canUseDaijin Then
                            ' The code from column 80, 81 or 82 is recorded in that order of
                            ' priority (m_canUseYayoi, then m_canUseBugyo_i, then m_canUseDaijin),
                            ' so only one of the three columns takes part in the duplicate scan.
                            Dim chkData As hjoCheck
                            chkData = New hjoCheck()
                            If m_canUseYayoi Then
                                chkData.hjoCd = .Cells(i_RowIndx, 80).Text
                            ElseIf m_canUseBugyo_i Then
                                chkData.hjoCd = .Cells(i_RowIndx, 81).Text
                            Else
                                chkData.hjoCd = .Cells(i_RowIndx, 82).Text
                            End If
                            chkData.rowIdx = i_RowIndx
                            lstHjo.Add(chkData)
                        End If

                    Else

                        ' Rows where m_trkCol is filled in are checked only when they are not
                        ' marked deleted and their m_chgCol cell is 1; unchanged rows are skipped.
                        If CBool(.Cells(i_RowIndx, Me.m_delCol).Value) Then
                            Continue For
                        End If
                        If CInt(.Cells(i_RowIndx, Me.m_chgCol).Value) = 1 Then
                            blnNmk = True
                        Else
                            Continue For
                        End If

                        '支払先として使用しない場合、他の仕入先の支払先に指定されていないかチェック
                        If CInt(.Cells(i_RowIndx, 47).Value) = 0 Then
                            ' When column 47 is 0, FncCheckOyaSiyo is called with the code in
                            ' column 2; -100 means another supplier still names this one as its
                            ' payee, and that supplier is passed back in strOyaSirsk for the
                            ' message.
                            Dim strOyaSirsk As String = ""
                            intRtn = MDL_M42_Main.m_clsSirsk.FncCheckOyaSiyo(.Cells(i_RowIndx, 2).Text, strOyaSirsk, msgFncN)
                            If intRtn < 0 Then
                                If intRtn = -100 Then
                                    msgFncN = "この仕入先は" & vbCrLf _
                                                & strOyaSirsk & vbCrLf _
                                                & "で支払先に指定されています" & vbCrLf _
                                                & "他の仕入先から支払先に指定されている場合は支払先として「使用しない」にはできません"
                                    intErrRow = i_RowIndx
                                    intErrCol = Me.m_cdCol
                                End If
                                GoTo errExit
                            End If
                        End If

                        '振込手数料の変更確認
                        If CDec(.Cells(i_RowIndx, 101).Value) <> m_sirskData(i_RowIndx).FB_TESURYO OrElse CDec(.Cells(i_RowIndx, 97).Value) <> m_sirskData(i_RowIndx).FB_TAKO_FL Then
                            ' m_sirskData is indexed by the grid row, so its entries must line up
                            ' with the sheet rows. If column 101 or 97 differs from the stored
                            ' value, the user must confirm; answering No stops the check.
                            If MessageBox.Show("既に作成済みの支払伝票の振込手数料は再計算されません。" & vbCrLf _
                                                & "必要に応じて支払伝票を修正してください。" & vbCrLf _
                                                & "このまま続行してもよろしいですか？", "仕入先登録", _
                                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                                intErrRow = i_RowIndx
                                ' The cell focused afterwards is 101 when that fee column changed,
                                ' otherwise 98.
                                If CDec(.Cells(i_RowIndx, 101).Value) <> m_sirskData(i_RowIndx).FB_TESURYO Then intErrCol = 101 Else intErrCol = 98
                                GoTo errExit
                            End If
                        End If

                        '補助科目重複チェック
                        If m_canUseYayoi Or m_canUseBugyo_i Or m_canUseDaijin Then
                            ' Same recording as for code-check rows, but a row only reaches here
                            ' when one of the three flags is set, so the Else branch cannot be
                            ' hit.
                            Dim chkData As hjoCheck
                            chkData = New hjoCheck()
                            If m_canUseYayoi Then
                                chkData.hjoCd = .Cells(i_RowIndx, 80).Text
                            ElseIf m_canUseBugyo_i Then
                                chkData.hjoCd = .Cells(i_RowIndx, 81).Text
                            ElseIf m_canUseDaijin Then
                                chkData.hjoCd = .Cells(i_RowIndx, 82).Text
                            End If
                            chkData.rowIdx = i_RowIndx
                            lstHjo.Add(chkData)
                        End If

                    End If

                    ' The field checks below apply to every row that was not skipped, whether it
                    ' went through the code checks or the changed-row branch.
                    If blnNmk Or blnCheck Then

                        If .Cells(i_RowIndx, Me.m_nmCol).Text = "" Then
                            '仕入先名必須入力
                            msgFncN = "仕入先名を入力して下さい。"
                            intErrRow = i_RowIndx
                            intErrCol = Me.m_nmCol
                            GoTo errExit
                        End If
                        If .Cells(i_RowIndx, Me.m_rmCol).Text = "" Then
                            '仕入先略名必須入力
                            msgFncN = "仕入先略名を入力して下さい。"
                            intErrRow = i_RowIndx
                            intErrCol = Me.m_rmCol
                            GoTo errExit
                        End If
                        ' Columns 41 and 10 must both be filled; an empty cell is an error placed
                        ' on that column.
                        If .Cells(i_RowIndx, 41).Text = "" Then
                            '営業担当者必須入力
                            msgFncN = "営業担当者を入力して下さい。"
                            intErrRow = i_RowIndx
                            intErrCol = 41
                            GoTo errExit
                        End If

                        If .Cells(i_RowIndx, 10).Text = "" Then
                            '通貨必須入力
                            '2017/2/1 現状対応するすべての画面を通貨必須にすることでお客様と調整済み
                            '勘定科目が通貨持ちの科目の場合バッチが落ちるので、それを未然に防ぐため必須にしたい
                            msgFncN = "通貨を入力して下さい。"
                            intErrRow = i_RowIndx
                            intErrCol = 10
                            GoTo errExit
                        End If
                        ' When column 47 is 1 the supplier pays itself, so column 49 is
                        ' overwritten with its own code from column 2. Otherwise column 49 must
                        ' name a different supplier.
                        If CInt(.Cells(i_RowIndx, 47).Value) = 1 Then
                            '支払先が自身ならコピー
                            .Cells(i_RowIndx, 49).Text = .Cells(i_RowIndx, 2).Text
                        Else
                            If .Cells(i_RowIndx, 49).Text = "" Then
                                msgFncN = "支払先を指定してください。"
                                intErrRow = i_RowIndx
                                intErrCol = 49
                                GoTo errExit
                            End If
                            ' Naming itself as payee while column 47 is not 1 is refused, and
                            ' focus goes to column 48.
                            If .Cells(i_RowIndx, 2).Text = .Cells(i_RowIndx, 49).Text Then
                                msgFncN = "支払先として使用する場合は「支払先として使用」で「使用する」を選択してください" & vbCrLf _
                                            & "別の仕入先を支払先にする場合は別コードの仕入先を支払先に指定してください"
                                intErrRow = i_RowIndx
                                intErrCol = 48
                                GoTo errExit
                            End If
                        End If

                        ' When column 8 is 1, column 50 must be 2 and column 63 must be 9, or the
                        ' user is asked to confirm. For example, column 50 at 0 with column 63 at
                        ' 9 puts the focus on column 51 on No, while column 50 at 2 with column 63
                        ' at 0 puts it on column 64.
                        If CInt(.Cells(i_RowIndx, 8).Value) = 1 Then
                            '海外の設定なら都度で外税はとれない
                            If CInt(.Cells(i_RowIndx, 50).Value) <> 2 OrElse CInt(.Cells(i_RowIndx, 63).Value) <> 9 Then
                                If MessageBox.Show("仕入先 " & .Cells(i_RowIndx, 3).Text & " は海外の設定ですが「税処理区分＝税計算なし」「締切形式＝都度」になっていません。よろしいですか？", "仕入先登録", _
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                                    If CInt(.Cells(i_RowIndx, 50).Value) <> 2 Then
                                        intErrRow = i_RowIndx
                                        intErrCol = 51
                                    Else
                                        intErrRow = i_RowIndx
                                        intErrCol = 64
                                    End If
                                    GoTo errExit
                                End If
                            End If
                        End If

                        '2021/4/26 都度の場合は外税を選択できなくする
                        If CInt(.Cells(i_RowIndx, 50).Value) = 2 And CInt(.Cells(i_RowIndx, 63).Value) = 0 Then
                            ' The pair column 50 = 2 with column 63 = 0 is always an error; no
                            ' confirmation is offered.
                            msgFncN = "都度支払の場合、税処理区分で支払時外税は選択できません"
                            intErrRow = i_RowIndx
                            intErrCol = 64
                            GoTo errExit
                        End If
                        ' The remaining checks run only for suppliers that are their own payee
                        ' (column 47 = 1).
                        If CInt(.Cells(i_RowIndx, 47).Value) = 1 Then
                            '保存(または処理)対象が自分自身
                            If CInt(.Cells(i_RowIndx, 50).Value) = 0 And .Cells(i_RowIndx, 55).Text = "" Then
                                '締日を使用するのに決済方法が未登録ならエラー
                                msgFncN = "締日１の決済方法を指定してください"
                                ' When column 50 is 0, column 55 must be filled; the error focus
                                ' goes to column 51.
                                intErrRow = i_RowIndx
                                intErrCol = 51
                                GoTo errExit
                            End If

                            '弥生補助選択時の存在チェック
                            If m_canUseYayoi And Trim(.Cells(i_RowIndx, 80).Text) <> "" Then
                                ' A sub-account check runs only when its flag is set and its
                                ' trimmed cell is not blank; each check may ask the user and
                                ' returns -255 on No or failure, and that ends the whole pass.
                                intRtn = ErrCheckItiranYayoiHjo(i_RowIndx, lstHjo)
                                If intRtn < 0 Then
                                    GoTo errExit
                                End If
                            End If
                            '奉行取引先選択時の存在チェック
                            If m_canUseBugyo_i And Trim(.Cells(i_RowIndx, 81).Text) <> "" Then
                                intRtn = ErrCheckItiranBugyoTorisk(i_RowIndx, lstHjo)
                                If intRtn < 0 Then
                                    GoTo errExit
                                End If
                            End If
                            If m_canUseDaijin And Trim(.Cells(i_RowIndx, 82).Text) <> "" Then
                                intRtn = ErrCheckItiranDaijinHjo(i_RowIndx, lstHjo)
                                If intRtn < 0 Then
                                    GoTo errExit
                                End If
                            End If

                            'FBデータ作成時必須項目チェック
                            If CInt(.Cells(i_RowIndx, 85).Value) = 1 Then
                                ' When column 85 is 1, the cells are checked in this order: 87,
                                ' 89, 90, 92, 93, 95, 96, 100, 103. Only the first empty one is
                                ' reported.
                                If .Cells(i_RowIndx, 87).Text = "" Then
                                    msgFncN = "FBデータを作成する場合は" & vbCrLf _
                                                & "FB取引銀行番号を指定してください"
                                    intErrRow = i_RowIndx
                                    intErrCol = 87
                                    GoTo errExit
                                End If
                                If .Cells(i_RowIndx, 89).Text = "" Then
                                    msgFncN = "FBデータを作成する場合は" & vbCrLf _
                                                & "FB銀行カナを指定してください"
                                    intErrRow = i_RowIndx
                                    intErrCol = 89
                                    GoTo errExit
                                End If
                                ' The three kana columns 89, 92 and 96 must also pass
                                ' Com06_IsZenginString, each right after its own empty check.
                                If Com06_IsZenginString(.Cells(i_RowIndx, 89).Text) = False Then
                                    msgFncN = "FB銀行カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                                    intErrRow = i_RowIndx
                                    intErrCol = 89
                                    GoTo errExit
                                End If
                                If .Cells(i_RowIndx, 90).Text = "" Then
                                    msgFncN = "FBデータを作成する場合は" & vbCrLf _
                                                & "FB銀行支店番号を指定してください"
                                    intErrRow = i_RowIndx
                                    intErrCol = 90
                                    GoTo errExit
                                End If
                                If .Cells(i_RowIndx, 92).Text = "" Then
                                    msgFncN = "FBデータを作成する場合は" & vbCrLf _
                                                & "FB銀行支店カナを指定してください"
                                    intErrRow = i_RowIndx
                                    intErrCol = 92
                                    GoTo errExit
                                End If
                                If Com06_IsZenginString(.Cells(i_RowIndx, 92).Text) = False Then
                                    msgFncN = "FB銀行支店カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                                    intErrRow = i_RowIndx
                                    intErrCol = 92
                                    GoTo errExit
                                End If
                                If .Cells(i_RowIndx, 93).Text = "" Then
                                    msgFncN = "FBデータを作成する場合は" & vbCrLf _
                                                & "FB口座番号を指定してください"
                                    intErrRow = i_RowIndx
                                    intErrCol = 93
                                    GoTo errExit
                                End If
                                If .Cells(i_RowIndx, 95).Text = "" Then
                                    msgFncN = "FBデータを作成する場合は" & vbCrLf _
                                                & "FB口座種別を指定してください"
                                    intErrRow = i_RowIndx
                                    intErrCol = 95
                                    GoTo errExit
                                End If
                                If .Cells(i_RowIndx, 96).Text = "" Then
                                    msgFncN = "FBデータを作成する場合は" & vbCrLf _
                                                & "FB口座名義カナを指定してください"
                                    intErrRow = i_RowIndx
                                    intErrCol = 96
                                    GoTo errExit
                                End If
                                If Com06_IsZenginString(.Cells(i_RowIndx, 96).Text) = False Then
                                    msgFncN = "FB口座名義カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                                    intErrRow = i_RowIndx
                                    intErrCol = 96
                                    GoTo errExit
                                End If
                                If .Cells(i_RowIndx, 100).Text = "" Then
                                    msgFncN = "FBデータを作成する場合は" & vbCrLf _
                                                & "振込手数料計算を指定してください"
                                    intErrRow = i_RowIndx
                                    intErrCol = 100
                                    GoTo errExit
                                End If
                                If .Cells(i_RowIndx, 103).Text = "" Then
                                    msgFncN = "FBデータを作成する場合は" & vbCrLf _
                                                & "振込方法を指定してください"
                                    intErrRow = i_RowIndx
                                    intErrCol = 103
                                    GoTo errExit
                                End If
                            End If
                        End If
                    End If

                Next

            End With
            ' Only reached when no row failed; jumping to funcEnd skips the errExit assignment.
            intRtn = 0
            GoTo funcEnd

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msgFncN = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' When a failing cell was recorded, the form is re-enabled and the editor opened on
            ' that cell before the message is shown; msgFncN is then cleared so the check after
            ' this block does not show it a second time.
            If intErrRow <> -1 And intErrCol <> -1 Then
                Me.Enabled = True '一覧上部のコントロールを押せるようにする
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErrRow, intErrCol)
                If msgFncN <> "" Then
                    MessageBox.Show(msgFncN, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    msgFncN = ""
                End If
            End If

            ' Shows messages that have no cell to focus, such as exception text or lookup
            ' failures.
            If msgFncN <> "" Then
                MessageBox.Show(msgFncN, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

' Reached by every GoTo errExit and by falling out of the Try after an exception.
errExit:
        intRtn = C_FNC_RTN_ERR

funcEnd:
        FncErrCheckItiran = intRtn

    End Function

    ''' <summary>
    ''' Warns, without refusing, when the code in column 80 of the row is already used. It checks
    ''' first against stored suppliers through FncCheckYayoiHjo, and only if none is found against
    ''' earlier rows in PI_HjoList. It returns 0 to continue and -255 when the user answers No or
    ''' the lookup fails.
    ''' </summary>
    Private Function ErrCheckItiranYayoiHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        Dim msgFncN As String = ""
        Dim intRtn As Integer
        Dim hjoCd As String = ""
        Dim sameRowIdx As Integer
        Const C_FNC_RTN_ERR As Integer = -255

        Try
            With Me.spdMaster.ActiveSheet
                ' m_targetHjo must be set before FindIndex below, because FindSameHjoIdx reads
                ' this field rather than taking the target as an argument.
                m_targetHjo = New hjoCheck()
                m_targetHjo.hjoCd = .Cells(PI_RowIdx, 80).Text
                m_targetHjo.rowIdx = PI_RowIdx

                ' hjoCd is handed to FncCheckYayoiHjo, which can fill it with the supplier already
                ' using the code so the prompt can name it.
                intRtn = MDL_M42_Main.m_clsSirsk.FncCheckYayoiHjo(.Cells(PI_RowIdx, Me.m_cdCol).Text, m_targetHjo.hjoCd, hjoCd, msgFncN)
                ' -100 means a stored supplier already uses the code; the form is enabled and the
                ' cell opened so the user can see it while the Yes/No prompt (default No) is up.
                If intRtn = -100 Then
                    '既存データで使用済み
                    Me.Enabled = True
                    Me.ActiveControl = Me.spdMaster
                    ShowEditor(PI_RowIdx, 80)
                    If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & hjoCd & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        GoTo errExit
                    End If
                    ' On Yes the editor is closed and the form disabled again, leaving the form as
                    ' it was when the check started.
                    HideEditor(True)
                    Me.Enabled = False
                ElseIf intRtn < 0 Then
                    GoTo errExit
                Else
                    '既存データになければ今回の「一度に登録する複数の仕入先」を走査
                    sameRowIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                    ' A match is an earlier row in this save with the same code; the prompt names
                    ' it by columns 2 and 6 of that row.
                    If sameRowIdx <> -1 Then
                        hjoCd = .Cells(PI_HjoList(sameRowIdx).rowIdx, 2).Text & " " & .Cells(PI_HjoList(sameRowIdx).rowIdx, 6).Text
                        Me.Enabled = True
                        Me.ActiveControl = Me.spdMaster
                        ShowEditor(PI_RowIdx, 80)
                        If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & hjoCd & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                            GoTo errExit
                        End If
                        HideEditor(True)
                        Me.Enabled = False
                    End If
                End If
            End With
            ' Passing, or answering Yes, returns 0.
            intRtn = 0
            GoTo funcEnd

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msgFncN = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If msgFncN <> "" Then
                MessageBox.Show(msgFncN, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

' Exceptions and every GoTo errExit end here with -255.
errExit:
        intRtn = C_FNC_RTN_ERR
funcEnd:
        ErrCheckItiranYayoiHjo = intRtn
    End Function

    ''' <summary>
    ''' Match predicate for List.FindIndex: a different row whose code equals m_targetHjo's. The
    ''' current row is in the list too, so it is excluded by its row index.
    ''' </summary>
    Private Function FindSameHjoIdx(ByVal item As hjoCheck) As Boolean

        Return item.rowIdx <> m_targetHjo.rowIdx And item.hjoCd = m_targetHjo.hjoCd
    End Function

    ''' <summary>
    ''' Same flow as ErrCheckItiranYayoiHjo, but for column 81 and using FncCheckBugyoTorisk for the
    ''' stored-data lookup; it also returns 0 to continue and -255 on No or failure.
    ''' </summary>
    Private Function ErrCheckItiranBugyoTorisk(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        Dim msgFncN As String = ""
        Dim intRtn As Integer
        Dim hjoCd As String = ""
        Dim sameRowIdx As Integer
        Const C_FNC_RTN_ERR As Integer = -255

        Try
            With Me.spdMaster.ActiveSheet
                ' m_targetHjo is replaced here, so FindSameHjoIdx now compares against column 81
                ' of this row.
                m_targetHjo = New hjoCheck()
                m_targetHjo.hjoCd = .Cells(PI_RowIdx, 81).Text
                m_targetHjo.rowIdx = PI_RowIdx

                ' -100 from FncCheckBugyoTorisk means a stored supplier already uses the code,
                ' with its name returned in hjoCd; any other negative value is a lookup failure.
                intRtn = MDL_M42_Main.m_clsSirsk.FncCheckBugyoTorisk(.Cells(PI_RowIdx, Me.m_cdCol).Text, m_targetHjo.hjoCd, hjoCd, msgFncN)
                If intRtn = -100 Then
                    '既存データで使用済み
                    Me.Enabled = True
                    Me.ActiveControl = Me.spdMaster
                    ShowEditor(PI_RowIdx, 81)
                    If MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の仕入先「" & hjoCd & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        GoTo errExit
                    End If
                    HideEditor(True)
                    Me.Enabled = False
                ElseIf intRtn < 0 Then
                    GoTo errExit
                Else
                    '既存データになければ今回の「一度に登録する複数の仕入先」を走査
                    sameRowIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                    ' With no stored match, the earlier rows in PI_HjoList are scanned; the first
                    ' match is named in the prompt, and answering No ends with -255.
                    If sameRowIdx <> -1 Then
                        hjoCd = .Cells(PI_HjoList(sameRowIdx).rowIdx, 2).Text & " " & .Cells(PI_HjoList(sameRowIdx).rowIdx, 6).Text
                        Me.Enabled = True
                        Me.ActiveControl = Me.spdMaster
                        ShowEditor(PI_RowIdx, 81)
                        If MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の仕入先「" & hjoCd & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                            GoTo errExit
                        End If
                        HideEditor(True)
                        Me.Enabled = False
                    End If
                End If
            End With
            intRtn = 0
            GoTo funcEnd

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msgFncN = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If msgFncN <> "" Then
                MessageBox.Show(msgFncN, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
' Both the failure jumps and the fall-through after an exception return -255 from here.
errExit:
        intRtn = C_FNC_RTN_ERR
funcEnd:
        ErrCheckItiranBugyoTorisk = intRtn
    End Function

End Class
