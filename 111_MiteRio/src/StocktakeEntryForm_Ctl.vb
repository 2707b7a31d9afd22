' Code-behind for the stocktake entry screen. It restores saved settings and key data when the
' form loads, and saves them again when it closes. It also wires the header fields and the grid's
' cell editors to lookup dialogs and focus movement. Load runs numbered setup steps that each
' return a status code, and the first failure puts the screen into the error mode. The warehouse,
' staff and description code fields share one pattern: F4, Space, a full-width space or opening
' the drop-down all start that field's search, and Validating resolves a typed code against the
' master data, clearing the field when nothing matches.
Imports GrapeCity.Win.Editors

Partial Public Class StocktakeEntryForm
    Inherits FRM_COM01_001

    '納品先省略マスタ起動時初期事業所

    '-------------------------------------------------------------------------------
    '機能：画面ロード
    '
    '引数：sender :呼び元コントロールのインスタンス
    '      e      :イベントソース
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub FRM_D51_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each setup call below returns a status in iRet and fills sMsg on failure; Exit Try jumps
        ' to Finally, which shows sMsg and leaves the form in the init-error mode.
        Dim iRet As Integer
        Dim sMsg As String = ""
        Dim buf As String = ""
        ' Set to True only when every step has finished; Finally uses it to decide between the
        ' normal mode and MyMode.InitErr.
        Dim bInitEnd As Boolean = False   '初期表示完了フラグ

        Try
            '画面アクティブ
            iRet = FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, sMsg)
            ' Only a negative result counts as failure for this call; every later step treats any
            ' non-zero result as failure.
            If iRet < 0 Then Exit Try

            'スプレッドのキーバインドを取得
            iRet = SetShortcutsAll(sMsg)
            If iRet <> 0 Then Exit Try

            '前回の幅
            iRet = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "spdWidth", buf)
            ' The saved value is the comma-separated list written in FormClosing. For example,
            ' "80,120,,60," on a 5-column sheet sets col0=80, col1=120 and col3=60. Col2 is
            ' skipped because an empty entry is not numeric, and col4 keeps its designer width.
            ' The trailing comma only adds an empty, skipped entry.
            If iRet = 0 Then
                Dim A() As String
                A = buf.Split(","c)
                For iCol As Integer = 0 To Spread.ActiveSheet.ColumnCount - 1
                    If iCol <= A.Count() - 1 AndAlso IsNumeric(A(iCol)) Then
                        Spread.ActiveSheet.Columns(iCol).Width = CInt(A(iCol))
                    End If
                Next
            End If

            ' Loads the slip-type list for code "7" into m_DenkuNskAll. Result 15 gets a specific
            ' message about the slip-type master lacking data; any other non-zero result keeps the
            ' message the call itself returned.
            iRet = FK07.FK07_SetDenkuLst("7", m_DenkuNskAll, Nothing, sMsg, 1, "", False)
            If iRet <> 0 Then
                If iRet = 15 Then
                    sMsg = "システムエラーです。" & vbCrLf & "（伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If

            ' Server time is used instead of the local clock. The same value seeds the numbering
            ' call below and the initial date in txtDenYmd.
            m_sTanaYmd_Def = gcnnMain.GetSvrTime(True)      '計上日

            '画面許可
            m_GamenKyoka.Initialize()

            '初期事業所
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' The initial office follows the login office only under this setting; otherwise
                ' m_sKnskInitJigyouCd keeps whatever it already held. It later limits the
                ' warehouse and staff search dialogs.
                m_sKnskInitJigyouCd = gstrInpJigyou
            End If

            '採番
            iRet = FK01.FK01_GetSaiban(False, "7", m_sTanaYmd_Def, m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, sMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO)
            ' Numbering for type "7" on the default date fills m_Saiban with the method, data and
            ' slip numbers and the allowed range.
            If iRet <> 0 Then Exit Try

            '票
            iRet = DispSetting_By_DenpyoKinou(sMsg)
            If iRet <> 0 Then Exit Try

            '項目設定
            iRet = SkipSetting_By_C11_KOUMOKU(sMsg)
            If iRet <> 0 Then Exit Try


            ' ***** ここから仮設定
            spd1_Main.RowCount = 0

            '■spd共通設定
            Call g_Settei.Initialize()

            ' Operational settings must be read before the font size they supply is applied.
            Call ReadUnyo_Settei()
            Call ChangeFromSettei_FontSize(g_Settei.FromFontSize)

            'ヘッダー部縮小
            iRet = ShrinkHeaderPanel(sMsg)
            If iRet <> 0 Then Exit Try

            ' ***** ここまで

            grpHd.Visible = False
            ' Both groups stay hidden here; SubChangeMode at the end of setup sets up the visible
            ' layout for the key-entry mode.
            grpBd.Visible = False

            '* スプレッド初期処理
            iRet = SpdInitialize(sMsg)
            If iRet <> 0 Then Exit Try

            '前回のウィンドウ位置と大きさを復元する
            iRet = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", buf)
            ' Restores the window from the values FormClosing saved. A saved Minimized state
            ' matches a case with no body, so the form opens in its default state instead of
            ' minimized. Maximized skips the bounds entirely. Any other state applies each of the
            ' four bounds values independently, so a missing or non-numeric entry leaves only that
            ' dimension unchanged.
            If iRet = 0 AndAlso IsNumeric(buf) Then
                Select Case CInt(buf)
                    Case FormWindowState.Minimized
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        iRet = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", buf)
                        If iRet = 0 AndAlso IsNumeric(buf) Then Me.Left = CInt(buf)
                        iRet = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", buf)
                        If iRet = 0 AndAlso IsNumeric(buf) Then Me.Top = CInt(buf)
                        iRet = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", buf)
                        If iRet = 0 AndAlso IsNumeric(buf) Then Me.Width = CInt(buf)
                        iRet = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", buf)
                        If iRet = 0 AndAlso IsNumeric(buf) Then Me.Height = CInt(buf)
                End Select
            End If


            '初期データセット
            Me.txtSoukoCd.Text = ""
            ' m_Souko is cleared together with the code box so that no warehouse record from a
            ' previous state survives into key entry.
            m_Souko.Initialize()
            Me.lblSoukoRm.Text = ""

            Me.txtHinBnrCd.Text = "" : Me.lblHinBnrNm.Text = ""
            Me.txtDenYmd.Text = m_sTanaYmd_Def : Me.lblZenTanaYmd.Text = ""

            Me.txtHinCd_Fr.Text = "" : Me.lblHinRm_Fr.Text = ""
            Me.txtHinCd_To.Text = "" : Me.lblHinRm_To.Text = ""

            ' Key-entry mode is set last, after all fields hold their initial values.
            SubChangeMode(MyMode.AddKey)

            '初期表示完了
            bInitEnd = True

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            ' A StackTrace created inside the Catch has this method as frame 0, so the message
            ' names this form class and Load.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)    ' スタック一つ目 = カレントメソッド
            sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If Not bInitEnd Then
                ' Any early Exit Try or exception reaches here with bInitEnd still False, so the
                ' screen is locked into the init-error mode.
                SubChangeMode(MyMode.InitErr)
            End If

            If sMsg <> "" Then
                ' The form is shown first so the message box appears over a visible window while
                ' Load is still running.
                Me.Show()
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '-------------------------------------------------------------------------------
    '機能：画面表示・非表示
    '
    '引数：sender :呼び元コントロールのインスタンス
    '      e      :イベントソース
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub FRM_D51_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

        ' Disabling the form, for example during a long operation, shows the wait cursor and
        ' progress animation; enabling it again removes them.
        If Me.Enabled = True Then
            ' 表示時
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()

        Else
            ' 非表示時
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()

        End If

    End Sub


    '-------------------------------------------------------------------------------
    '機能：画面を閉じる前（「キャンセル」ボタンクリック時も含む）
    '
    '引数：sender :呼び元コントロールのインスタンス
    '      e      :イベントソース
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub FRM_D51_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim iRet As Integer

        ' Confirmation is needed only in the detail-entry mode while the register button (F5) is
        ' enabled. Answering anything but Yes cancels the close and skips all saving below.
        Select Case m_Mode
            Case MyMode.AddDetail
                '「新規モードの２」なら「登録ボタンの使用可否」を見てメッセージ表示
                If btnF5.Enabled Then
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select

        ' Any exception while saving is swallowed, so a failing log or ini write never blocks the
        ' form from closing.
        Try
            '画面を閉じる時の処理
            iRet = FK01_WriteOpeLog("終了", "")
            ' Closes any reference windows still open from this screen.
            Call FK03Nsk.EndSansyo()                            '参照画面処理終了（参照表示中の画面をすべて閉じる）

            'WindowState は 3種類（Normal, Minimized, Maximized)
            'Minimized（最小化）で終了した場合、次回起動時の WindowState は Normal にしておく

            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))

            ' Bounds are saved even when the form is maximized or minimized; Load ignores them in
            ' those two states.
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))


            ' Column widths are saved only when m_saveSpdWidth is set. Each width is followed by a
            ' comma, which matches the parsing in Load.
            If m_saveSpdWidth = True Then
                Dim buf As String = ""
                For i As Integer = 0 To Spread.ActiveSheet.ColumnCount - 1
                    buf &= CStr(Spread.ActiveSheet.Columns(i).Width) & ","
                Next
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", buf)
            End If

            '--- PGパスチェック画面管理処理(コントロールパネルから起動されていれば終了) ---
            If m_Yobidasimoto_Handle <> 0 Then
                Dim pY As IntPtr = New System.IntPtr(m_Yobidasimoto_Handle)
                ' When a calling screen's handle was passed in, that screen is brought back to the
                ' front as this one closes.
                iRet = FK01.FK01_FncToTopGamenEx(pY, "")
            End If
        Catch ex As Exception
        End Try
    End Sub


    '-------------------------------------------------------------------------------
    '機能：押されると値をクリアすべきボタンが押された時のイベント
    '
    '引数：sender :イベントの発動元（コントロール）
    '      e      :イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub NrmCtrl_DropDownOpening(ByVal sender As System.Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) _
        Handles txtTanCd.DropDownOpening _
              , txtTekiCd.DropDownOpening _
              , txtSoukoCd.DropDownOpening

        ' Cancelling stops the drop-down list from opening. The button instead acts like pressing
        ' F4, which runs that field's search dialog through its KeyDown handler.
        e.Cancel = True

        ' A fresh KeyEventArgs is built for the call, so Handled set by the target handler does
        ' not affect this event.
        Dim ke As New KeyEventArgs(Keys.F4)
        Select Case DirectCast(sender, Control).Name
            Case Me.txtSoukoCd.Name : Call txtSoukoCd_KeyDown(sender, ke)
            Case Me.txtTanCd.Name : Call Me.txtTanCd_KeyDown(sender, ke)
            Case Me.txtTekiCd.Name : Call Me.txtTekiCd_KeyDown(sender, ke)

        End Select

    End Sub


    ' ''-------------------------------------------------------------------------------
    ' ''機能：コントロールがアクティブになった時（フォーカスを受け取った時や click時）のｲﾍﾞﾝﾄ
    ' ''
    ' ''引数：sender :イベントの発動元（コントロール）
    ' ''      e      :イベントの引数
    ' ''
    ' ''戻値：なし
    ' ''
    ' ''備考：
    ' ''-------------------------------------------------------------------------------
    Private Sub NrmCtl_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtTanCd.GotFocus _
              , txtTekiCd.GotFocus _
              , txtTekiNm1.GotFocus _
              , txtTekiNm2.GotFocus _
              , txtSoukoCd.GotFocus _
              , txtDenNo.GotFocus _
              , txtDenYmd.GotFocus _
              , txtHinCd_Fr.GotFocus _
              , txtHinCd_To.GotFocus _
              , txtHinBnrCd.GotFocus _
              , btnF5.GotFocus _
              , btnF6.GotFocus _
              , btnF7.GotFocus _
              , btnF8.GotFocus _
              , btnF9.GotFocus _
              , btnF10.GotFocus _
              , btnF11.GotFocus _
              , btnF12.GotFocus _
              , radLotFl_Normal.GotFocus _
              , LotRadio.GotFocus

        '説明文設定
        ShowSetumei(DirectCast(sender, Control).Name, -1, -1)

        '入力項目の色を入力可能色にする
        If TypeName(sender) = "Ctl_GcColorDate" Then
            ' For the date control, characters 4 and 5 are pre-selected on focus, but only when a
            ' value is present.
            Dim txt As Ctl_GcColorDate
            txt = DirectCast(sender, Ctl_GcColorDate)

            If Not IsNothing(txt.Value) Then
                txt.SelectionStart = 4
                txt.SelectionLength = 2
            End If

            txt = Nothing
        End If

    End Sub


    '-------------------------------------------------------------------------------
    '機能：コントロールのModifiedプロパティの値が変わった時
    '
    '引数：sender :イベントの発動元（コントロール）
    '      e      :イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub NrmCtl_ModifiedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtTanCd.ModifiedChanged _
              , txtTekiCd.ModifiedChanged _
              , txtTekiNm1.ModifiedChanged _
              , txtTekiNm2.ModifiedChanged _
              , txtSoukoCd.ModifiedChanged _
              , txtDenNo.ModifiedChanged _
              , txtDenYmd.ModifiedChanged _
              , txtHinCd_Fr.ModifiedChanged _
              , txtHinCd_To.ModifiedChanged _
              , txtHinBnrCd.ModifiedChanged

    End Sub


    '-------------------------------------------------------------------------------
    '機能：キーを押し下げた時
    '
    '引数：sender :イベントの発動元（コントロール）
    '      e      :イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub NrmCtl_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtTekiNm1.KeyDown _
              , txtTekiNm2.KeyDown _
              , txtDenNo.KeyDown _
              , txtDenYmd.KeyDown _
              , txtHinCd_Fr.KeyDown _
              , txtHinCd_To.KeyDown _
              , txtHinBnrCd.KeyDown _
              , radLotFl_Normal.KeyDown _
              , LotRadio.KeyDown

        ' While a drop-down is open, keys are left to that control.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Sub

        Select Case e.KeyCode

            Case Keys.Enter

                Select Case DirectCast(sender, Control).Name
                    ' Enter on the upper item-code bound ends key entry: the code is checked, and
                    ' BeginAddItems switches to detail entry instead of moving focus.
                    Case Me.txtHinCd_To.Name
                        '品目コードTOの場合
                        txtHinCd_To.CdCheck()       'TOの値が正しいか見る
                        BeginAddItems()             '「新規モードの２」に変更して、明細の入力を行う
                    Case Else
                        e.Handled = True
                        ' Any other field moves focus to the next control, or to the previous one
                        ' when Shift is held.
                        SetFocusToNextControl(Me, DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True)
                End Select

        End Select
    End Sub


    '-------------------------------------------------------------------------------
    '機能：キーを押し下げていて文字が入力される時
    '
    '引数：sender :イベントの発動元（コントロール）
    '      e      :イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub txtNrmCtrl_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtSoukoCd.KeyPress _
              , txtTanCd.KeyPress _
              , txtTekiCd.KeyPress

        ' A full-width space is turned into a Space key press, which the field's KeyDown handler
        ' treats as a search request.
        If e.KeyChar = "　" Then    '全角スペース
            e.Handled = True

            Dim ke As New KeyEventArgs(Keys.Space)
            Select Case DirectCast(sender, Control).Name
                Case Me.txtSoukoCd.Name : Call txtSoukoCd_KeyDown(sender, ke)
                Case Me.txtTanCd.Name : Call Me.txtTanCd_KeyDown(sender, ke)
                Case Me.txtTekiCd.Name : Call Me.txtTekiCd_KeyDown(sender, ke)

            End Select
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '機能：コントロールの入力検証が必要になった時
    '
    '引数：sender :イベントの発動元（コントロール）
    '      e      :イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub txtNrmCtl_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtTekiNm1.Validating _
              , txtTekiNm2.Validating

        Dim ctl As GrapeCity.Win.Editors.GcTextBox
        ctl = DirectCast(sender, GcTextBox)

        ' Leading and trailing spaces are removed from the description names when focus leaves
        ' them.
        ctl.Text = ctl.Text.Trim

    End Sub


    '-------------------------------------------------------------------------------
    '機能：固定リストのコンボボックスのキーを押し下げていて文字が入力される時
    '
    '引数：sender :イベントの発動元（コントロール）
    '      e      :イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles cboEditor_Hinsyu.KeyDown

        ' While the list is dropped down, Back and Delete are left to the control.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Back, Keys.Delete
                e.Handled = True

                With DirectCast(sender, Ctl_GcColorCombo)
                    ' Back and Delete reset the combo to item 0 and mark it Modified, but only
                    ' when it is editable and not already on item 0. e.Handled is set either way,
                    ' so txtEditor_KeyDown, which also handles this combo, skips the key if it
                    ' runs afterwards.
                    If .Enabled = True AndAlso .ReadOnly = False AndAlso .SelectedIndex <> 0 Then
                        .SelectedIndex = 0
                        .Modified = True
                    End If
                End With
        End Select

    End Sub

    '-------------------------------------------------------------------------------
    '機能：キーを押し下げた時
    '
    '引数：sender :イベントの発動元（コントロール）
    '      e      :イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub txtSoukoCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtSoukoCd.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                If Me.m_Mode = MyMode.AddKey Then
                    ' The typed code is resolved first. The e argument is not used by the
                    ' Validating handler, so Nothing is passed.
                    Call txtSoukoCd_Validating(sender, Nothing)
                    ' When the field is still empty after validation, Enter opens the warehouse
                    ' search dialog limited to the initial office. Handled is set whether or not a
                    ' warehouse is chosen, so focus stays in the field.
                    If Trim(txtSoukoCd.Text) = "" Then
                        e.Handled = True
                        If FK02_Search_Souko(Me.txtSoukoCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, -1) = 0 Then
                            m_Souko = FK02.gusrFK02_Souko
                            With m_Souko
                                Me.txtSoukoCd.Text = .SOUKO_CD : Me.txtSoukoCd.Modified = False
                                Me.lblSoukoRm.Text = .SOUKO_RM
                                ' The previous stocktake date for the chosen warehouse is shown in
                                ' slash-separated year/month/day form.
                                Me.lblZenTanaYmd.Text = Com06.ToYMDFormat(GetZenTanaYmd(m_Souko.SOUKO_CD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                            End With
                        End If
                    End If
                End If

                ' Focus moves on in the other cases: outside key-entry mode, or when the field
                ' already holds a code.
                If e.Handled = False Then
                    e.Handled = True
                    SetFocusToNextControl(Me, DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True)
                End If

            ' Space, F4, a full-width space and the drop-down button all arrive here, and
            ' searching is allowed only in key-entry mode.
            Case Keys.Space, Keys.F4
                '検索ボタン(F4)が押された時
                '検索ボタンを使用可能な時
                If Me.m_Mode <> MyMode.AddKey Then
                    Exit Sub
                End If

                e.Handled = True

                ' A non-zero result leaves the field and m_Souko untouched, including when the
                ' dialog is closed without a choice.
                If FK02_Search_Souko(Me.txtSoukoCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, -1) <> 0 Then
                    Exit Sub    '処理終了（空欄にして終了も含む）
                End If

                m_Souko = FK02.gusrFK02_Souko
                With m_Souko
                    ' Modified is cleared so that the Validating handler does not look up the
                    ' just-chosen code a second time.
                    Me.txtSoukoCd.Text = .SOUKO_CD : Me.txtSoukoCd.Modified = False
                    Me.lblSoukoRm.Text = .SOUKO_RM
                    Me.lblZenTanaYmd.Text = Com06.ToYMDFormat(GetZenTanaYmd(m_Souko.SOUKO_CD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End With

        End Select

    End Sub

    '-------------------------------------------------------------------------------
    '機能：コントロールの入力検証が必要になった時
    '
    '引数：sender :イベントの発動元（コントロール）
    '      e      :イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub txtSoukoCd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
       Handles txtSoukoCd.Validating
        ' Nothing happens unless the text changed since the last lookup, so repeated validation
        ' does not query again.
        If Me.txtSoukoCd.Modified = True Then

            If Me.txtSoukoCd.Text <> "" Then
                ' Unlike the search key, this lookup shows no dialog and passes no office filter.
                If FK02_Search_Souko(Me.txtSoukoCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", -1) = 0 Then
                    m_Souko = FK02.gusrFK02_Souko
                    With m_Souko
                        Me.txtSoukoCd.Text = .SOUKO_CD
                        Me.lblSoukoRm.Text = .SOUKO_RM
                        Me.lblZenTanaYmd.Text = Com06.ToYMDFormat(GetZenTanaYmd(m_Souko.SOUKO_CD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End With
                Else
                    ' An unknown code clears the code, name, previous date and the m_Souko record
                    ' together, so they never disagree.
                    Me.txtSoukoCd.Text = "" : m_Souko.Initialize() : Me.lblSoukoRm.Text = "" : Me.lblZenTanaYmd.Text = ""
                End If
            Else
                Me.txtSoukoCd.Text = "" : m_Souko.Initialize() : Me.lblSoukoRm.Text = "" : Me.lblZenTanaYmd.Text = ""
            End If
            ' The flag is reset so the next validation skips the lookup until the user edits
            ' again.
            Me.txtSoukoCd.Modified = False
        End If
    End Sub


    '-------------------------------------------------------------------------------
    '機能：コントロールの入力検証が必要になった時
    '
    '引数：sender :イベントの発動元（コントロール）
    '      e      :イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub txtHinCd_Fr_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtHinCd_Fr.Validated

        If Me.txtHinCd_Fr.Modified = True Then
            ' This is a string comparison of the trimmed codes, not a numeric one. For example,
            ' "900" > "1000" is True because '9' sorts after '1', so To becomes "900". An empty To
            ' is always exceeded by a non-empty From, so the upper bound is filled in
            ' automatically.
            If Trim(Me.txtHinCd_Fr.Text) > Trim(Me.txtHinCd_To.Text) Then
                '品名コードFR＞品名コードTO
                Me.txtHinCd_To.Text = Me.txtHinCd_Fr.Text
                ' The copied To value is marked unmodified, and it takes the From name label, so
                ' no second lookup is needed.
                Me.txtHinCd_To.Modified = False
                Me.lblHinRm_To.Text = Me.lblHinRm_Fr.Text
            End If

            Me.txtHinCd_Fr.Modified = False
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '機能:キーを押し下げた時
    '
    '引数:sender : イベントの発動元（コントロール）
    '     e : イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub txtTanCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtTanCd.KeyDown

        Select Case e.KeyCode

            Case Keys.Enter
                e.Handled = True
                SetFocusToNextControl(Me, DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True)

            Case Keys.Space, Keys.F4

                '検索ボタンが押されたんだとして処理を開始
                If Me.txtTanCd.ReadOnly Then Exit Sub       '「検索ボタンで検索」ができない状態なら抜ける

                e.Handled = True
                ' The search dialog is limited to the initial office; the Validating lookup below
                ' uses no office filter.
                If FK02_Search_Tanto(Me.txtTanCd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) = 0 Then
                    m_Tanto = FK02.gusrFK02_Tanto
                    With m_Tanto
                        Me.txtTanCd.Text = .TAN_CD : Me.txtTanCd.Modified = False
                        Me.lblTanRm.Text = .TAN_RM
                        ' The staff member's office name is shown alongside the staff name.
                        Me._businessNameLabel.Text = .JIGYOU_RM
                    End With
                    ' Modified is already cleared at this point, so this call leaves the fields as
                    ' the dialog set them.
                    Call txtTanCd_Validating(Me.txtTanCd, Nothing)
                End If

        End Select

    End Sub


    '-------------------------------------------------------------------------------
    '機能:コントロールの入力検証が必要になった時
    '
    '引数:sender : イベントの発動元（コントロール）
    '     e : イベントの引数
    '
    '戻値：なし
    '
    '備考：validatedではダメ
    '「検索モードの時に初期表示した時」にもコールする
    '-------------------------------------------------------------------------------
    Private Sub txtTanCd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtTanCd.Validating

        If Me.txtTanCd.Modified = True Then
            If Me.txtTanCd.Text <> "" Then
                ' On success the code, name and office label come from the master; on failure all
                ' three and m_Tanto are cleared together.
                If FK02_Search_Tanto(Me.txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then
                    m_Tanto = FK02.gusrFK02_Tanto
                    With m_Tanto
                        Me.txtTanCd.Text = .TAN_CD
                        Me.lblTanRm.Text = .TAN_RM
                        Me._businessNameLabel.Text = .JIGYOU_RM
                    End With
                Else
                    m_Tanto.Initialize() : Me.txtTanCd.Text = "" : Me.lblTanRm.Text = "" : Me._businessNameLabel.Text = ""
                End If
            Else
                m_Tanto.Initialize() : Me.txtTanCd.Text = "" : Me.lblTanRm.Text = "" : Me._businessNameLabel.Text = ""
            End If
            Me.txtTanCd.Modified = False
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '機能:キーを押し下げた時
    '
    '引数:sender : イベントの発動元（コントロール）
    '     e : イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub txtTekiCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtTekiCd.KeyDown

        Select Case e.KeyCode

            Case Keys.Enter
                e.Handled = True
                SetFocusToNextControl(Me, DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True)

            Case Keys.Space, Keys.F4

                '検索ボタンが押されたんだとして処理を開始
                If Me.txtTekiCd.ReadOnly Then Exit Sub       '「検索ボタンで検索」ができない状態なら抜ける

                e.Handled = True
                ' The description search fills the code and both description names. The names are
                ' not locked, so the user can still edit them afterwards.
                If FK02_Search_Tekiyou(Me.txtTekiCd.Text, True) = 0 Then
                    With FK02.gusrFK02_Tekiyou
                        Me.txtTekiCd.Text = .TEKI_CD : Me.txtTekiCd.Modified = False
                        Me.txtTekiNm1.Text = .TEKI_NM1
                        Me.txtTekiNm2.Text = .TEKI_NM2
                    End With
                End If

        End Select

    End Sub

    '-------------------------------------------------------------------------------
    '機能:コントロールの入力検証が必要になった時
    '
    '引数 :sender :イベントの発動元（コントロール）
    '     :e      :イベントの引数
    '
    '戻値：なし
    '
    '備考：validatedではダメ
    '「検索モードの時に初期表示した時」にもコールする
    '-------------------------------------------------------------------------------
    Private Sub txtTekiCd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtTekiCd.Validating
        If Me.txtTekiCd.Modified = True Then
            ' An empty code leaves both description names as they are; only the Modified flag is
            ' reset.
            If Me.txtTekiCd.Text <> "" Then
                If FK02_Search_Tekiyou(Me.txtTekiCd.Text, False) = 0 Then
                    With FK02.gusrFK02_Tekiyou
                        Me.txtTekiCd.Text = .TEKI_CD
                        Me.txtTekiNm1.Text = .TEKI_NM1
                        Me.txtTekiNm2.Text = .TEKI_NM2
                    End With

                Else
                    ' An unknown code clears the code and both names.
                    Me.txtTekiCd.Text = "" : Me.txtTekiNm1.Text = "" : Me.txtTekiNm2.Text = ""

                End If

            End If
            Me.txtTekiCd.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Cell editors use the same pattern as the header fields: the drop-down is cancelled and
    ''' replaced by an F4 call to that editor's KeyDown handler.
    ''' </summary>
    Private Sub txtEditor_DropDownOpening(ByVal sender As System.Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) _
          Handles txtEditorStr_Cd.DropDownOpening _
                , txtEditorNum.DropDownOpening _
                , txtEditorStr_Nm.DropDownOpening

        e.Cancel = True     'リスト表示はさせない

        Dim ke As New KeyEventArgs(Keys.F4)
        Select Case DirectCast(sender, Control).Name
            Case Me.txtEditorStr_Cd.Name : Call Me.txtEditorStr_Cd_KeyDown(sender, ke)
            Case Me.txtEditorStr_Nm.Name : Call Me.txtEditorStr_Nm_KeyDown(sender, ke)
            Case Me.txtEditorNum.Name : Call Me.txtEditorNum_KeyDown(sender, ke)
        End Select

    End Sub

    ''' <summary>
    ''' The help text is chosen from the current grid cell (m_curRow, m_curCol) rather than from the
    ''' control name.
    ''' </summary>
    Private Sub txtEditor_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtEditorStr_Cd.GotFocus _
              , txtEditorNum.GotFocus _
              , txtEditorStr_Nm.GotFocus _
              , cboEditor_Tani.GotFocus _
              , cboEditor_Hinsyu.GotFocus _
              , cboEditor_Denku.GotFocus _
              , txtEditorYmd.GotFocus

        '説明文設定
        ShowSetumei("", m_curRow, m_curCol)

        '入力項目の色を入力可能色にする
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim txt As Ctl_GcColorDate
            txt = DirectCast(sender, Ctl_GcColorDate)

            If Not IsNothing(txt.Value) Then
                ' Like the header date field, a date cell editor pre-selects characters 4 and 5
                ' when it holds a value.
                txt.SelectionStart = 4
                txt.SelectionLength = 2
            End If

            txt = Nothing
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '機能：キーを押し下げた時
    '
    '引数：sender :イベントの発動元（コントロール）
    '      e      :イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub txtEditor_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtEditorYmd.KeyDown _
              , cboEditor_Tani.KeyDown _
              , cboEditor_Denku.KeyDown _
              , cboEditor_Hinsyu.KeyDown


        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Sub
        ' Keys already handled, for example by the combo's Back and Delete handler, are not passed
        ' on to the list handler.
        If e.Handled = True Then Exit Sub

        ' FncItiranKeyDown handles navigation and other keys for the grid editors.
        FncItiranKeyDown(sender, e)

    End Sub


    '-------------------------------------------------------------------------------
    '機能：キーを押し下げた時
    '
    '引数：sender :イベントの発動元（コントロール）
    '      e      :イベントの引数
    '
    '戻値：なし
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Sub txtEditorStr_Cd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtEditorStr_Cd.KeyDown

        Dim aszMsg As String = ""
        Dim sEditorCd As String = Me.txtEditorStr_Cd.Text

        ' Any exception in this handler is shown as a message box naming this method, instead of
        ' escaping the key event.
        Try
            Dim idx As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            Select Case e.KeyCode
                Case Keys.Enter
                    Dim dankaiLast As Integer = CInt(txtEditorStr_Cd.Tag)

                Case Keys.Space, Keys.F4
                    Dim dankaiLast As Integer = CInt(txtEditorStr_Cd.Tag)
            End Select

            If e.Handled = False Then
                ' Keys this handler did not mark as handled go to the shared grid key handler.
                Call FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)    ' スタック一つ目 = カレントメソッド
            aszMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If aszMsg <> "" Then
                MessageBox.Show(aszMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtEditorStr_Cd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
       Handles txtEditorStr_Cd.KeyPress

        ' A full-width space is handled as Space in the code editor, just as in the header code
        ' fields.
        If e.KeyChar = "　" Then    '全角スペース
            e.Handled = True
            Dim ke As New KeyEventArgs(Keys.Space)
            Call Me.txtEditorStr_Cd_KeyDown(sender, ke)
        End If

    End Sub

End Class
