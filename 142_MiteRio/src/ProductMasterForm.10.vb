' Handles the add key and input checks for a product master screen that works either as a grid
' list or as a single-record form, chosen by m_curTaisyo. In list mode the add action copies the
' active row's columns 3 to 110 into the grid's last row, adds a row, highlights the copy and
' opens its editor. In individual mode a dialog asks for a new code and the form switches to
' new-record state. FncErrCheckItiran and FncErrCheckKobetu check grid rows or form fields: they
' ask _product about existing codes and codes that differ only in case, then check name, short
' name, warehouse and account fields. Each returns 0 on success and -255 on failure, after showing
' one message and moving focus to the first offending cell or control.
Imports FarPoint.Win.Spread


Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    ' 中段の表示対象（ワーク）

    ' 一覧部の列位置


    '-------------------------------------------------------------------------------
    '　処理概要：追加ボタンが押された時の処理（オーバーライド）
    '　引　数  ：
    '　戻り値  ：なし
    '-------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()
        ' Holds only exception text here; the Finally block shows it once if it is not empty.
        Dim WW_ERRMSG As String = ""
        ' Declared outside Try so Finally can dispose the dialog if an exception leaves it open;
        ' each normal dispose sets it to Nothing so Finally does not dispose it twice.
        Dim frmChildKopi As FRM_M52_004 = Nothing

        Try
            ' Any value other than the two cases below makes the add key do nothing.
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    '------------------------------------------------------
                    '一覧の場合
                    '------------------------------------------------------
                    With Me.spdMaster.ActiveSheet

                        '行の追加

                        If .ActiveRowIndex = .RowCount - 1 Then
                            ' If the active row is already the last row, it is the row copies are
                            ' written into, so nothing is copied or added.
                            Exit Sub
                        End If

                        HideEditor(True)

                        ' 対象行をコピー
                        Dim CPY_S_ROW As Integer = .RowCount - 1
                        ' CPY_S_ROW is the row written to and CPY_D_ROW the row read from. With 10
                        ' rows and row 4 active, columns 3 to 110 of row 4 are copied into row 9.
                        Dim CPY_D_ROW As Integer = .ActiveRowIndex
                        ' Columns 0 to 2 are not copied, so the destination row keeps its own
                        ' values there.
                        For j As Integer = 3 To 110
                            .Cells(CPY_S_ROW, j).Value = .Cells(CPY_D_ROW, j).Value
                        Next

                        '黄色くする
                        If SpdAddRow() < 0 Then
                            ' A negative result stops here after the copy is already done, so the
                            ' copied values stay without the highlight or mode change.
                            Exit Sub
                        End If
                        .RowHeader.Rows(CPY_S_ROW).BackColor = gcolorChangeRow

                        '品名の列にスクロール
                        Me.spdMaster.ActiveSheet.SetActiveCell(CPY_S_ROW, 5)
                        ' The first pair scrolls so the copied row is at the top and column 5 at
                        ' the left edge; the second sets column 2 active and scrolls only as far
                        ' as needed to show it.
                        Me.spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                        Me.spdMaster.ActiveSheet.SetActiveCell(CPY_S_ROW, 2)
                        Me.spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

                        ' Opens the editor at column 3 of the copied row, the first copied column.
                        ShowEditor(CPY_S_ROW, 3)

                        '取扱説明の表示
                        ShowSetumei(CPY_S_ROW, 3)

                    End With

                    ' Puts the screen into the list-changed state once the copy is in place.
                    Call SubChangeMode(MyMode.ItiranChanged)

                Case enmTaisyo.Individual
                    '------------------------------------------------------
                    '個別の場合
                    '------------------------------------------------------
                    frmChildKopi = New FRM_M52_004

                    ' The dialog starts with the current code as its proposed new code.
                    frmChildKopi.txtNewHinCd.Text = txtCd.Text

                    'ボタンロック
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)
                    ' F11 stays locked while the dialog is open. Any result other than OK disposes
                    ' the dialog, unlocks F11 and leaves the form unchanged.
                    If frmChildKopi.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                        frmChildKopi.Dispose()
                        frmChildKopi = Nothing

                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                        '   キャンセルの場合
                        Exit Sub

                    End If

                    ' On OK the form shows new mode and takes the code from the dialog. Date,
                    ' input person and counter are reset, but this method leaves the other fields
                    ' as they are, so the new record starts from the values shown.
                    lblMode.Text = "新規"
                    lblMode.BackColor = gcolorModeNew

                    txtCd.Text = frmChildKopi.txtNewHinCd.Text

                    lblMntYmd.Text = ""
                    lblInpman.Text = ""
                    lblCnter.Text = "0回"

                    chkSyokeihiFl.Enabled = True
                    chkSyokeihiFl.BackColor = Color.Transparent
                    ' Both arguments are passed as Nothing.
                    chkSyokeihiFl_CheckedChanged(Nothing, Nothing)      'コントロールのenabledはメソッドをコールしないと反映されないため

                    ' Set to Nothing after disposal so the Finally block skips it.
                    frmChildKopi.Dispose()
                    frmChildKopi = Nothing

                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    ' Focus goes to the first name field so input can start there.
                    Me.ActiveControl = Me.txtNm1

                    '一覧ﾎﾞﾀﾝの表示
                    Call SubChangeMode(MyMode.KobetuAdd)


            End Select
        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names this class and
            ' method.
            Dim WW_FRAME As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            WW_ERRMSG = ex.Message & vbCrLf & vbCrLf & WW_FRAME.GetMethod().ReflectedType.ToString() & vbCrLf & WW_FRAME.GetMethod().Name

        Finally

            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If Not (frmChildKopi Is Nothing) Then
                frmChildKopi.Dispose()
                frmChildKopi = Nothing
            End If

        End Try

    End Sub


    '-------------------------------------------------------------------------------
    '　処理概要：一覧部のエラーﾁｪｯｸ
    '　引　数  ：
    '　戻り値  ：なし
    '-------------------------------------------------------------------------------
    Private Function FncErrCheckItiran() As Integer
        ' Filled either by a check below, by GetHin or CheckCd_Lower, or by an exception; the
        ' Finally block decides how to show it.
        Dim WW_ERRMSG As String = ""

        Dim WW_RtnSW As Integer
        ' -1 means no cell to focus; Finally opens an editor only when both row and column are
        ' set.
        Dim WW_ERR_ROW As Integer = -1
        Dim WW_ERR_COL As Integer = -1

        'データ一覧用
        Dim WW_HIN_ListTbl As New List(Of CLS_M52_Hin.gtypHin)

        'コード重複用
        Dim WW_OK_FLAG As Boolean
        Dim WW_UPD_FLAG As Boolean

        ' Codes of new rows already accepted in this pass, used to find duplicates inside the grid
        ' itself.
        Dim WW_ArrHinKey As New List(Of String)

        ' Any Exit Function below returns this -255; only full success returns 0.
        FncErrCheckItiran = -255

        Try
            With Me.spdMaster.ActiveSheet

                ' The last row is skipped. With RowCount 5, rows 0 to 3 are checked.
                For i As Integer = 0 To .RowCount - 2   ' "F11"で 一（空白）行追加を行った場合の最下行はチェック対象外

                    'エラークリア
                    WW_OK_FLAG = False
                    WW_UPD_FLAG = False

                    ' 新規の場合   
                    If .Cells(i, m_trkCol).Text = "" Then
                        ' A row with empty m_trkCol text counts as new. New rows marked in
                        ' m_delCol are skipped completely.
                        If CBool(.Cells(i, m_delCol).Value) = False Then

                            WW_OK_FLAG = True

                            '商品コード必須ﾁｪｯｸ
                            If .Cells(i, m_cdCol).Text = "" Then
                                WW_ERRMSG = "商品ｺｰﾄﾞを入力して下さい。"
                                WW_ERR_ROW = i
                                WW_ERR_COL = m_cdCol
                                ' Exit Function still runs Finally, which shows the message and
                                ' focuses the code cell.
                                Exit Function
                            End If

                            'システムで使用する特定の項目コードが入力されたらエラー
                            If (.Cells(i, m_cdCol).Text = FK01.gunyZEI_CD) OrElse _
                               (.Cells(i, m_cdCol).Text = FK01.gunyNEBIKI_CD) Then
                                WW_ERRMSG = "指定されたコードはシステムで使用するため、登録できません"
                                WW_ERR_ROW = i
                                WW_ERR_COL = m_cdCol
                                Exit Function
                            End If

                            ' Both ends of the code range are set to the same code and all usage
                            ' categories are included, so the search looks for this exact code.
                            _product.m_Joken.Initialize()
                            _product.m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.All    '使用区分条件 全て

                            _product.m_Joken.Cd1 = .Cells(i, m_cdCol).Text
                            _product.m_Joken.Cd2 = .Cells(i, m_cdCol).Text
                            ' A negative result is a failure whose message GetHin fills in. 0 is
                            ' treated as the code already existing. Any positive value lets the
                            ' row continue.
                            WW_RtnSW = _product.GetHin(WW_HIN_ListTbl, WW_ERRMSG)
                            If WW_RtnSW < 0 Then
                                Exit Function
                            ElseIf WW_RtnSW = 0 Then
                                WW_ERRMSG = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                                            "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf &
                                           "画面に同じｺｰﾄﾞの商品が表示されていない場合は条件に一致しないか、他の端末で登録された可能性があります。" & vbCrLf &
                                           "他の端末で登録された可能性があります。" & vbCrLf &
                                           "検索条件を確認後、表示ボタンをクリックして再表示してください。"

                                WW_ERR_ROW = i
                                WW_ERR_COL = m_cdCol
                                Exit Function
                            End If

                            '大文字・小文字の違いでの重複チェック
                            WW_RtnSW = _product.CheckCd_Lower(.Cells(i, m_cdCol).Text, WW_ERRMSG)
                            If WW_RtnSW < 0 Then
                                ' Only -100 gets this message and a focused cell; any other
                                ' negative result keeps the message CheckCd_Lower returned and
                                ' focuses nothing.
                                If WW_RtnSW = -100 Then
                                    WW_ERRMSG = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                                    WW_ERR_ROW = i
                                    WW_ERR_COL = m_cdCol
                                End If
                                Exit Function
                            End If

                            '重複チェック
                            For j As Integer = 0 To WW_ArrHinKey.Count - 1
                                ' The comparison ignores case, and only the stored code is
                                ' trimmed. For example "ab01" in row 2 and "AB01" in row 5 stop at
                                ' row 5.
                                If WW_ArrHinKey(j).Trim.ToLower = .Cells(i, m_cdCol).Text.ToLower Then
                                    WW_ERRMSG = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されています。" & vbCrLf &
                                                "同じｺｰﾄﾞで登録する事は出来ません。"
                                    WW_ERR_ROW = i
                                    WW_ERR_COL = m_cdCol
                                    Exit Function
                                End If
                            Next

                            ' A code is added only after all code checks have passed for its row.
                            WW_ArrHinKey.Add(.Cells(i, m_cdCol).Text)

                        End If
                    ElseIf CBool(.Cells(i, m_delCol).Value) = False AndAlso _
                        CInt(.Cells(i, m_chgCol).Value) = 1 Then
                        '削除されておらず変更されてる場合
                        WW_OK_FLAG = True
                    End If

                    ' Reached for new rows that are not deleted and for existing rows that are not
                    ' deleted and have m_chgCol equal to 1. Unchanged or deleted existing rows
                    ' skip these field checks.
                    If WW_OK_FLAG = True Or WW_UPD_FLAG = True Then
                        '品名必須ﾁｪｯｸ
                        If .Cells(i, m_nmCol).Text = "" Then
                            ' The grid checks raw text, so a name of only spaces passes here.
                            WW_ERRMSG = "品名を入力して下さい。"
                            WW_ERR_ROW = i
                            WW_ERR_COL = m_nmCol
                            Exit Function
                        End If

                        '略名必須ﾁｪｯｸ
                        If .Cells(i, m_rmCol).Text = "" Then
                            WW_ERRMSG = "商品略名を入力して下さい。"
                            WW_ERR_ROW = i
                            WW_ERR_COL = m_rmCol
                            Exit Function
                        End If

                        ''在庫管理区分 パラメータ かつ 倉庫ｺｰﾄﾞ未入力
                        If CInt(.Cells(i, 11).Value) = 1 And
                           .Cells(i, 13).Text = "" Then
                            ' A row with column 11 value 1 and empty column 13 fails here, with
                            ' focus on column 13.
                            WW_ERRMSG = "在庫管理が必要な場合は倉庫コードは必須入力です。倉庫コードを入力して下さい。"
                            WW_ERR_ROW = i
                            WW_ERR_COL = 13
                            Exit Function
                        End If

                        ' When column 39 is checked, the required debit account column depends on
                        ' gunyKAIKEI_SOFT: 40, 41 or 42. Any other setting has no check.
                        If CInt(IIf(CBool(.Cells(i, 39).Value) = True, 1, 0)) = 1 Then
                            Select Case gunyKAIKEI_SOFT
                                Case FKDef.genmKaikeiSoft.Bugyo_i
                                    If .Cells(i, 40).Text.Trim = "" Then
                                        WW_ERRMSG = "借方科目を指定してください"
                                        WW_ERR_ROW = i
                                        WW_ERR_COL = 40
                                        Exit Function
                                    End If
                                Case FKDef.genmKaikeiSoft.Yayoi
                                    If .Cells(i, 41).Text.Trim = "" Then
                                        WW_ERRMSG = "借方科目を指定してください"
                                        WW_ERR_ROW = i
                                        WW_ERR_COL = 41
                                        Exit Function
                                    End If
                                Case FKDef.genmKaikeiSoft.Daijin
                                    If .Cells(i, 42).Text.Trim = "" Then
                                        WW_ERRMSG = "借方科目を指定してください"
                                        WW_ERR_ROW = i
                                        WW_ERR_COL = 42
                                        Exit Function
                                    End If
                            End Select
                        End If

                        '補助科目の入力チェック
                        If CInt(IIf(CBool(.Cells(i, 43).Value) = True, 1, 0)) = 1 Then
                            ' Same pattern for the sub-account: column 43 checked makes column 44,
                            ' 45 or 46 required, depending on the accounting setting.
                            Select Case gunyKAIKEI_SOFT
                                Case FKDef.genmKaikeiSoft.Bugyo_i
                                    If .Cells(i, 44).Text.Trim = "" Then
                                        WW_ERRMSG = "補助科目を指定してください"
                                        WW_ERR_ROW = i
                                        WW_ERR_COL = 44
                                        Exit Function
                                    End If
                                Case FKDef.genmKaikeiSoft.Yayoi
                                    If .Cells(i, 45).Text.Trim = "" Then
                                        WW_ERRMSG = "補助科目を指定してください"
                                        WW_ERR_ROW = i
                                        WW_ERR_COL = 45
                                        Exit Function
                                    End If
                                Case FKDef.genmKaikeiSoft.Daijin
                                    If .Cells(i, 46).Text.Trim = "" Then
                                        WW_ERRMSG = "補助科目を指定してください"
                                        WW_ERR_ROW = i
                                        WW_ERR_COL = 46
                                        Exit Function
                                    End If
                            End Select
                        End If

                    End If

                Next

            End With

            ' Reached only after every checked row passes.
            Return 0


        Catch ex As Exception
            Dim WW_FRAME As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            WW_ERRMSG = ex.Message & vbCrLf & vbCrLf & WW_FRAME.GetMethod().ReflectedType.ToString() & vbCrLf & WW_FRAME.GetMethod().Name

        Finally 'ｴﾗｰｶｰﾄﾞのみ表示

            ' For a cell error the form is enabled again, focus goes to the grid and then to the
            ' cell's editor, and the message is shown and cleared so the next block does not show
            ' it twice.
            If Not (WW_ERR_ROW = -1) And Not (WW_ERR_COL = -1) Then
                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster '一旦、ｸﾞﾘｯﾄﾞへ、その後、各ｴﾃﾞｨｯﾄへフォーカスを移す
                ShowEditor(WW_ERR_ROW, WW_ERR_COL)

                If WW_ERRMSG <> "" Then
                    MessageBox.Show(WW_ERRMSG, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    WW_ERRMSG = ""
                End If

            End If

            ' Shows messages that have no cell, such as GetHin or CheckCd_Lower failures and
            ' exceptions, without moving focus.
            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

    End Function


    '-------------------------------------------------------------------------------
    '　処理概要：個別部のエラーﾁｪｯｸ
    '　引　数  ：
    '　戻り値  ：なし
    '-------------------------------------------------------------------------------
    Private Function FncErrCheckKobetu() As Integer

        ' Set by a failed check or an exception; each check moves focus to its own control before
        ' leaving.
        Dim WW_ERRMSG As String = ""

        Dim WW_RtnSW As Integer

        'データ一覧用
        Dim WW_HIN_ListTbl As New List(Of CLS_M52_Hin.gtypHin)

        ' Every Exit Function below returns -255.
        FncErrCheckKobetu = -255

        Try

            ' The existence check runs only when the code box is editable, as it is for a new
            ' record. It does not set the usage category that the grid check sets.
            If (txtCd.ReadOnly = False) Then

                '新規時の重複チェック
                _product.m_Joken.Initialize()
                _product.m_Joken.Cd1 = txtCd.Text
                _product.m_Joken.Cd2 = txtCd.Text
                WW_RtnSW = _product.GetHin(WW_HIN_ListTbl, WW_ERRMSG)
                If WW_RtnSW < 0 Then
                    Exit Function
                ElseIf WW_RtnSW = 0 Then
                    WW_ERRMSG = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                                "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf &
                                "画面に同じｺｰﾄﾞの商品が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf &
                                "一度、画面を閉じてから再度開いてください。"
                    ' Leaving with this message returns -255, and Finally shows the message.
                    Me.ActiveControl = txtCd
                    Exit Function
                End If
            End If

            '大文字・小文字の違いでの重複チェック
            WW_RtnSW = _product.CheckCd_Lower(txtCd.Text, WW_ERRMSG)
            ' This case check runs whether or not the code is editable. Only -100 gets this
            ' message; other negative results keep CheckCd_Lower's message.
            If WW_RtnSW < 0 Then
                If WW_RtnSW = -100 Then
                    WW_ERRMSG = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                    Me.ActiveControl = txtCd
                End If
                Exit Function
            End If

            '品名必須ﾁｪｯｸ
            If Trim(txtNm1.Text) = "" Then
                ' Unlike the grid check, the text is trimmed, so a name of only spaces fails here.
                WW_ERRMSG = "品名を入力して下さい。"
                Me.ActiveControl = txtNm1
                Exit Function
            End If

            '略名必須ﾁｪｯｸ
            If Trim(txtRm.Text) = "" Then
                WW_ERRMSG = "商品略名を入力して下さい。"
                Me.ActiveControl = txtRm
                Exit Function
            End If

            ''在庫管理区分 パラメータ かつ 倉庫ｺｰﾄﾞ未入力
            If CInt(Me.cboZaikoYouhi.SelectedItem.Tag) = 1 And
               txtSoukoCd.Text = "" Then
                ' Applies when the selected item's Tag in cboZaikoYouhi is 1 and the warehouse
                ' code is empty.
                WW_ERRMSG = "在庫管理が必要な場合は倉庫コードは必須入力です。倉庫コードを入力して下さい。"
                Me.ActiveControl = txtSoukoCd
                Exit Function
            End If

            ' The checkbox makes one debit account box required, chosen by gunyKAIKEI_SOFT; any
            ' other setting has no check.
            If Me.chkSyokeihiFl.Checked = True Then
                Select Case gunyKAIKEI_SOFT
                    Case FKDef.genmKaikeiSoft.Bugyo_i
                        If Me.txtBugyoKariKmk.Text.Trim = "" Then
                            WW_ERRMSG = "借方科目を指定してください"
                            Me.ActiveControl = txtBugyoKariKmk
                            Exit Function
                        End If
                    Case FKDef.genmKaikeiSoft.Yayoi
                        If Me.txtYayoiKariKmk.Text.Trim = "" Then
                            WW_ERRMSG = "借方科目を指定してください"
                            Me.ActiveControl = txtYayoiKariKmk
                            Exit Function
                        End If
                    Case FKDef.genmKaikeiSoft.Daijin
                        If Me.txtDaijinKariKmk.Text.Trim = "" Then
                            WW_ERRMSG = "借方科目を指定してください"
                            Me.ActiveControl = txtDaijinKariKmk
                            Exit Function
                        End If
                End Select
            End If

            ' Same pattern for the sub-account box, driven by chkKariHjoFl.
            If Me.chkKariHjoFl.Checked = True Then
                Select Case gunyKAIKEI_SOFT
                    Case FKDef.genmKaikeiSoft.Bugyo_i
                        If Me.txtBugyoKariHjo.Text.Trim = "" Then
                            WW_ERRMSG = "補助科目を指定してください"
                            Me.ActiveControl = txtBugyoKariHjo
                            Exit Function
                        End If
                    Case FKDef.genmKaikeiSoft.Yayoi
                        If Me.txtYayoiKariHjo.Text.Trim = "" Then
                            WW_ERRMSG = "補助科目を指定してください"
                            Me.ActiveControl = txtYayoiKariHjo
                            Exit Function
                        End If
                    Case FKDef.genmKaikeiSoft.Daijin
                        If Me.txtDaijinKariHjo.Text.Trim = "" Then
                            WW_ERRMSG = "補助科目を指定してください"
                            Me.ActiveControl = txtDaijinKariHjo
                            Exit Function
                        End If
                End Select
            End If

            ' Reached only after all fields pass.
            Return 0

        Catch ex As Exception
            Dim WW_FRAME As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            WW_ERRMSG = ex.Message & vbCrLf & vbCrLf & WW_FRAME.GetMethod().ReflectedType.ToString() & vbCrLf & WW_FRAME.GetMethod().Name

        Finally
            ' The form is enabled again and the message shown only on failure; focus was already
            ' placed by the failing check.
            If WW_ERRMSG <> "" Then
                Me.Enabled = True
                MessageBox.Show(WW_ERRMSG, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Function

End Class
