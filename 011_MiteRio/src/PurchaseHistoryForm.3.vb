' Provides the keyboard, slip-number, dialog and spreadsheet-style handling for a purchase update
' history inquiry screen. A slip number arrives either typed into txtDenNo and resolved by
' txtDenNo_Validating, or picked from the FK03Sir lookup dialog through Enter, Space, F4 or the
' dropdown button. Each path fills m_nDataNo and the supplier, tax, order and receipt labels from
' the chosen record. Enter and a lookup selection then call SubModeRirekiDsp to show the history.
' Closing the form saves its position and size to the ini file and brings the calling window back
' to the front, and SpdMakeNamedStyle registers the detail grid's cell styles under the
' C_STYLENAME names.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class PurchaseHistoryForm
    Inherits FRM_COM01_001

#Region "コントロールのスタイル設定用定数"
    '----------------------------------------------------------------------
    'コントロールのスタイル設定用定数
    '----------------------------------------------------------------------
    Private Const C_STYLENAME_CHK As String = "styChk"                  'チェックボックス
    Private Const C_STYLENAME_TEXT As String = "styText"                'テキスト/左
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"         'テキスト/中
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"     'テキスト/右
    Private Const C_STYLENAME_YMD As String = "styYmd"                  '日付(年月日)
    Private Const C_STYLENAME_KIN As String = "styKin"                  '金額
    Private Const C_STYLENAME_INTEGER As String = "styNum"              '数量
    ''' <summary>
    ''' Registered with the same ±999,999,999 range and zero decimals as styNum, but with False in
    ''' the eighth argument and LeadingZero.No.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"  '数量
    ''' <summary>
    ''' Unlike styNum, the decimal places come from gKetaSUR_SYOSU_DISP and the range is narrower,
    ''' ±9,999,999.
    ''' </summary>
    Private Const C_STYLENAME_SUR As String = "stySur"                  '数量
    Private Const C_STYLENAME_JUR As String = "styJur"                  '重量
    Private Const C_STYLENAME_TANKA As String = "styTanka"              '単価
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTanka"       '外貨単価
    Private Const C_STYLENAME_GAI_KIN As String = "styGaiKin"           '外貨金額
#End Region


    '自動表示された伝票データの場合True

#Region "フォームのイベント"
    ''' <summary>
    ''' Ctrl+Up, Left, Right and Down act as shortcuts for the first, previous, next and last
    ''' buttons, and only while that button is enabled. Focus moves to the button before
    ''' SubMoveBtnSyori runs, and Handled stops the arrow from also moving inside the current
    ''' control.
    ''' </summary>
    Private Sub FRM_DR31_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If e.Control And btnMoveFirst.Enabled Then
                    e.Handled = True
                    btnMoveFirst.Focus()
                    SubMoveBtnSyori(btnMoveFirst)
                End If
            Case Keys.Left
                If e.Control And btnMovePrevious.Enabled Then
                    e.Handled = True
                    btnMovePrevious.Focus()
                    SubMoveBtnSyori(btnMovePrevious)
                End If
            Case Keys.Right
                If e.Control And btnMoveNext.Enabled Then
                    e.Handled = True
                    btnMoveNext.Focus()
                    SubMoveBtnSyori(btnMoveNext)
                End If
            Case Keys.Down
                If e.Control And btnMoveLast.Enabled Then
                    e.Handled = True
                    btnMoveLast.Focus()
                    SubMoveBtnSyori(btnMoveLast)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Every step sits inside one Try, so a failure stops the remaining steps but never blocks the
    ''' close.
    ''' </summary>
    Private Sub FRM_DR31_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Const PROC_NAME As String = "FRM_DR31_001_FormClosing"
        Try
            FK01_WriteOpeLog("終了", "")

            FK03Sir.EndSansyo()

            ' Settings are stored under a section named after the form, and CStr writes
            ' WindowState as its numeric enum value. When the form is maximized or minimized,
            ' Left, Top, Width and Height hold that state's bounds.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            ' A zero handle means no calling window was recorded, so nothing is brought to the
            ' front.
            If m_Yobidasimoto_Handle <> 0 Then
                FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If
        Catch ex As Exception
            'エラーが発生してもフォームを閉じるためなにもしない
        End Try
    End Sub
#End Region

#Region "コントロールのイベント"
#Region "コントロールの種類別のイベント"
    ''' <summary>
    ''' Cancelling the dropdown and sending a synthetic F4 makes the dropdown button open the slip
    ''' lookup dialog instead of a list.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening
        'ドロップダウンリストボタンクリック時にF4キーと同じ動作を行う
        e.Cancel = True
        Dim evF4Key = New System.Windows.Forms.KeyEventArgs(Keys.F4)
        If CType(sender, Control).Name = txtDenNo.Name Then
            txtDenNo_KeyDown(sender, evF4Key)
        End If
    End Sub

#Region "コントロール全体"
    ''' <summary>
    ''' All these controls share one handler that passes the focused control's name to ShowSetumei.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) _
     Handles txtDenNo.GotFocus, btnMemo.GotFocus, btnMoveFirst.GotFocus, btnMovePrevious.GotFocus,
        btnMoveLast.GotFocus, btnMoveNext.GotFocus, btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus,
        btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    ''' <summary>
    ''' Enter moves to the next control, and Shift+Enter moves to the previous one. When the
    ''' control's dropdown is open, the method returns first, so Enter stays with the dropdown.
    ''' </summary>
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) Handles btnMemo.KeyDown
        If GetCustomControlIsDroppedDown(sender) Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.Enter '入力移動
                e.Handled = True
                SelectNextControl(CType(sender, Control), Not e.Shift,
                    CType(sender, Control).TabStop, True, True)
            Case Else
        End Select
    End Sub

#Region "テキストボックス"
    ''' <summary>
    ''' A full-width space is swallowed and forwarded as Keys.Space, which reaches the same branch
    ''' as F4 in txtDenNo_KeyDown and opens the lookup dialog.
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) _
     Handles txtDenNo.KeyPress
        '全角スペースは入力できない
        If e.KeyChar = "　" Then
            e.Handled = True
            Dim evF4Key = New System.Windows.Forms.KeyEventArgs(Keys.Space)
            If CType(sender, Control).Name = txtDenNo.Name Then
                txtDenNo_KeyDown(sender, evF4Key)

            End If
        End If
    End Sub

#End Region

#End Region
#Region "伝票箱"
    ''' <summary>
    ''' Enter resolves whatever was typed. If the box is still empty, it offers the lookup dialog,
    ''' and any non-empty result is then displayed. Space and F4 go straight to the lookup dialog.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles txtDenNo.KeyDown
        Dim fk03WinSir As New List(Of FK03Sir.gtypFK03Sir)      '参照処理
        Dim nRtn As Integer
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Validation runs first, so a typed number fills the labels before the empty
                ' check. Passing Nothing works because txtDenNo_Validating never reads e.
                txtDenNo_Validating(sender, Nothing)
                '伝票番号が未入力の場合、照会
                If Trim(txtDenNo.Text) = "" Then
                    nRtn = FK03Sir.ShowSansyo(Me, fk03WinSir, FK03Sir.genmFK03SirDenTypeBit.Normal, 0, FK03Sir.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Sir.genmFK03SirInitialCond_LogData.Include)
                    FK01_FncToTopGamen(Me.Handle, "")
                    ' A return of 0 means a record was chosen, and element 0 of the list is used.
                    ' Any other value is treated as a cancel.
                    If nRtn = 0 Then
                        With fk03WinSir(0)
                            txtDenNo.Text = CStr(.DEN_NO)
                            txtDenNo.Modified = False
                            m_nDataNo = .DATA_NO
                            lblSirskCd.Text = .SIRSK_CD
                            lblSirskNm1.Text = .SIRSK_NM1
                            lblSirskNm2.Text = .SIRSK_NM2
                            SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                            lblHtuNo.Text = .HTU_NO
                            lblJyuNo.Text = .JYU_NO
                        End With
                        ' m_bAutoDenpyoBox is set only on the lookup paths. A number resolved by
                        ' typing leaves it unchanged.
                        m_bAutoDenpyoBox = True
                    Else
                        'キャンセルされた
                        m_bAutoDenpyoBox = False

                    End If
                End If
                '伝票番号が入力されていれば
                If Trim(txtDenNo.Text) <> "" Then
                    '実績反映
                    SubModeRirekiDsp()
                End If

            Case Keys.Space, Keys.F4 'F4
                ' On a read-only box the method returns before setting Handled, so the key is
                ' processed normally.
                If txtDenNo.ReadOnly = True Then Exit Sub
                e.Handled = True
                ' Unlike the Enter path, history is shown only when a record is chosen. On cancel,
                ' the existing text and labels stay as they were.
                nRtn = FK03Sir.ShowSansyo(Me, fk03WinSir, FK03Sir.genmFK03SirDenTypeBit.Normal, 0, FK03Sir.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Sir.genmFK03SirInitialCond_LogData.Include)
                FK01_FncToTopGamen(Me.Handle, "")
                If nRtn = 0 Then
                    txtDenNo.Text = CStr(fk03WinSir(0).DEN_NO)
                    txtDenNo.Modified = False
                    m_nDataNo = fk03WinSir(0).DATA_NO
                    With fk03WinSir(0)
                        lblSirskCd.Text = .SIRSK_CD
                        lblSirskNm1.Text = .SIRSK_NM1
                        lblSirskNm2.Text = .SIRSK_NM2
                        SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                        lblHtuNo.Text = .HTU_NO
                        lblJyuNo.Text = .JYU_NO
                    End With
                    m_bAutoDenpyoBox = True
                    '実績反映
                    SubModeRirekiDsp()
                Else
                    'キャンセルされた
                    m_bAutoDenpyoBox = False

                End If
        End Select
    End Sub

    Private Sub txtDenNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txtDenNo.Validating
        Const PROC_NAME As String = "txtDenNo_Validating"
        Dim sErrMsg1 As String = ""
        Dim fRtn As Integer
        Dim fk03WinSir As New List(Of FK03Sir.gtypFK03Sir)      '参照処理
        If txtDenNo.Modified Then
            If txtDenNo.Text <> "" Then
                ' For example, typing 1234 that matches two records opens ShowSansyoForDenNo so
                ' the user can pick one. The chosen idx then selects the record whose values fill
                ' the labels, and a single match uses index 0.
                fRtn = FK03Sir.GetDenpyoLstWithLog(CInt(txtDenNo.Text), fk03WinSir, sErrMsg1)
                If fRtn = 0 Then
                    Dim idx% = 0
                    If fk03WinSir.Count > 1 Then
                        ShowSansyoForDenNo(fk03WinSir, idx)
                    End If
                    With fk03WinSir(idx)
                        txtDenNo.Text = CStr(.DEN_NO)
                        m_nDataNo = .DATA_NO
                        lblSirskCd.Text = .SIRSK_CD
                        lblSirskNm1.Text = .SIRSK_NM1
                        lblSirskNm2.Text = .SIRSK_NM2
                        SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                        lblHtuNo.Text = .HTU_NO
                        lblJyuNo.Text = .JYU_NO
                    End With
                Else
                    '内容クリア
                    txtDenNo.Text = ""
                    m_nDataNo = 0
                    lblSirskCd.Text = ""
                    lblSirskNm1.Text = ""
                    lblSirskNm2.Text = ""
                    ' The failure path blanks lblZeiKbn directly, while the success path fills it
                    ' through SetZeiKbnText.
                    lblZeiKbn.Text = ""
                    lblHtuNo.Text = ""
                    lblJyuNo.Text = ""
                    ' Return code 15 clears the fields silently, and any other failure code also
                    ' shows the message text supplied by GetDenpyoLstWithLog.
                    If fRtn <> 15 Then
                        MessageBox.Show(sErrMsg1, "仕入更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                '内容クリア
                txtDenNo.Text = ""
                m_nDataNo = 0
                lblSirskCd.Text = ""
                lblSirskNm1.Text = ""
                lblSirskNm2.Text = ""
                lblZeiKbn.Text = ""
                lblHtuNo.Text = ""
                lblJyuNo.Text = ""
            End If
            txtDenNo.Modified = False
        End If
    End Sub

#End Region

#Region "ボタン"
#Region "メニューボタン"
#Region "備考登録"
    ''' <summary>
    ''' The memo form is shown modally. It is disposed and set to Nothing on the normal path, so the
    ''' Finally block disposes it only when an exception interrupted that path.
    ''' </summary>
    Private Sub btnMemo_Click(sender As Object, e As EventArgs) _
    Handles btnMemo.Click
        Const PROC_NAME As String = "btnMemo"
        Dim sErrMsg1 As String = ""
        Dim frm As MemoViewForm = Nothing
        Try
            frm = New MemoViewForm()
            frm.ShowDialog(Me)
            frm.Dispose()
            frm = Nothing
            SelectNextControl(btnMemo, True, True, True, True)
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            ' Frame 0 of a new StackTrace is this handler itself, so the message names
            ' btnMemo_Click rather than the method that threw.
            Dim sf As StackFrame = st.GetFrame(0) 'スタックフレームを取得
            sErrMsg1 = ex.Message & (ControlChars.CrLf & ControlChars.CrLf) &
                     sf.GetMethod.ReflectedType.ToString() & ControlChars.CrLf &
                     sf.GetMethod.Name
        Finally
            'リソースの開放
            If Not frm Is Nothing Then
                Try
                    frm.Dispose()
                    frm = Nothing
                Catch ex As Exception
                    'なにもしない
                End Try
            End If

            ' The error is shown only after the dialog has been released in Finally.
            If sErrMsg1 <> "" Then
                MessageBox.Show(sErrMsg1, "仕入更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#End Region
#Region "荷受機能"
    ''' <summary>
    ''' Follows the same pattern as btnMemo_Click: a modal dialog, disposal on both paths, and an
    ''' error message shown after cleanup.
    ''' </summary>
    Private Sub btnShipVia_Click(sender As Object, e As EventArgs) _
    Handles btnShipVia.Click
        Const PROC_NAME As String = "btnShipVia_Click"
        Dim sErrMsg1 As String = ""
        Dim frm As ShipViaViewForm = Nothing
        Try
            frm = New ShipViaViewForm()
            frm.ShowDialog(Me)
            frm.Dispose()
            frm = Nothing
            SelectNextControl(btnShipVia, True, True, True, True)
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            ' As in btnMemo_Click, frame 0 here reports this handler rather than where the
            ' exception was raised.
            Dim sf As StackFrame = st.GetFrame(0) 'スタックフレームを取得
            sErrMsg1 = ex.Message & (ControlChars.CrLf & ControlChars.CrLf) &
                     sf.GetMethod.ReflectedType.ToString() & ControlChars.CrLf &
                     sf.GetMethod.Name
        Finally
            'リソースの開放
            If Not frm Is Nothing Then
                Try
                    frm.Dispose()
                    frm = Nothing
                Catch ex As Exception
                    'なにもしない
                End Try
            End If

            If sErrMsg1 <> "" Then
                MessageBox.Show(sErrMsg1, "仕入更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#End Region
#Region "スプレッド"
    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) _
    Handles DetailSpread.EnabledChanged

    End Sub

    ''' <summary>
    ''' When the grid gets focus, its description is shown the same way as for the other controls.
    ''' </summary>
    Private Sub spd1_GotFocus(sender As Object, e As EventArgs) _
    Handles DetailSpread.GotFocus
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

#End Region

#Region "移動ボタン"
    ''' <summary>
    ''' All four navigation buttons pass themselves as sender, which lets SubMoveBtnSyori tell which
    ''' direction was requested. The Ctrl+arrow shortcuts reach the same routine.
    ''' </summary>
    Private Sub btnMove_Click(sender As Object, e As EventArgs) Handles _
     btnMoveFirst.Click, btnMovePrevious.Click, btnMoveLast.Click, btnMoveNext.Click
        SubMoveBtnSyori(sender)
    End Sub

#End Region
#End Region
#End Region

#Region "ファンクションキー処理"
    '****************************************************************************
    'ファンクションキー処理
    '****************************************************************************
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>
    ''' F6 resets the screen through SubModeInit.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        '初期化
        SubModeInit()
    End Sub

    ''' <summary>
    ''' This override and the F5, F8, F9, F10 and F11 overrides have empty bodies, so this form adds
    ''' no action for those keys.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    Protected Overrides Sub SubF10Syori()

    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub
#End Region

#Region "子コントロールのドロップ許可設定"
    '****************************************************************************
    '子コントロールのドロップ許可設定
    '****************************************************************************
    Private Sub SetNrmCtlProperty()
        ' Each of the key, header and body groups is passed to InitChildCtrlAllowDrop separately.
        InitChildCtrlAllowDrop(New Control() {grpKey})
        InitChildCtrlAllowDrop(New Control() {grpHd})
        InitChildCtrlAllowDrop(New Control() {grpBd})
    End Sub
#End Region

#Region "NamedStyle登録"
    ''' <summary>
    ''' The method returns -255 unless every style is registered, and 0 only after the last
    ''' registration succeeds. The first helper that returns nonzero ends it early, leaving that
    ''' helper's message in PO_ErrMsg.
    ''' </summary>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        Const PROC_NAME As String = "SpdMakeNamedStyle"
        SpdMakeNamedStyle = -255
        Try
            ' PO_ErrMsg is cleared first, so a caller sees an empty message on success.
            PO_ErrMsg = ""
            'チェックボックス
            If SpdComm.AddNamedStyle_CheckBox(DetailSpread, C_STYLENAME_CHK, PO_ErrMsg, True,
                CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function
            '文字左寄せ
            If SpdComm.AddNamedStyle_Text(DetailSpread, C_STYLENAME_TEXT, PO_ErrMsg, 255, True,
                CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Function
            '文字中央寄せ
            If SpdComm.AddNamedStyle_Text(DetailSpread, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True,
                CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function
            '文字右寄せ
            If SpdComm.AddNamedStyle_Text(DetailSpread, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Function
            '日付：年月日
            If SpdComm.AddNamedStyle_DateTime(DetailSpread, C_STYLENAME_YMD, PO_ErrMsg, DateTimeFormat.ShortDate, True,
                CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function
            '金額
            If SpdComm.AddNamedStyle_Currency(DetailSpread, C_STYLENAME_KIN, 0, -99999999999.0,
                99999999999.0, True, PO_ErrMsg, True, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function
            '数量
            If SpdComm.AddNamedStyle_Currency(DetailSpread, C_STYLENAME_INTEGER, 0, -999999999.0,
                999999999.0, False, PO_ErrMsg, True, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function
            ' This hide-zero variant differs from styNum only in the False eighth argument and
            ' LeadingZero.No.
            If SpdComm.AddNamedStyle_Currency(DetailSpread, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999.0,
                999999999.0, False, PO_ErrMsg, False, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Function
            '数量
            If SpdComm.AddNamedStyle_Currency(DetailSpread, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0,
                9999999.0, True, PO_ErrMsg, True, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function
            '重量
            If SpdComm.AddNamedStyle_Currency(DetailSpread, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999.0,
                9999999.0, True, PO_ErrMsg, True, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function
            '単価
            If SpdComm.AddNamedStyle_Currency(DetailSpread, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0,
                999999999.0, True, PO_ErrMsg, True, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function
            '外貨：単価
            If SpdComm.AddNamedStyle_Currency(DetailSpread, C_STYLENAME_GAI_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0,
                999999999.0, True, PO_ErrMsg, True, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function
            '外貨：金額
            If SpdComm.AddNamedStyle_Currency(DetailSpread, C_STYLENAME_GAI_KIN, 0, -99999999999.0,
                99999999999.0, True, PO_ErrMsg, True, True, True,
                CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function

            ' This line is reached only when all twelve registrations returned 0.
            SpdMakeNamedStyle = 0
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 here is SpdMakeNamedStyle itself, not the helper that threw, so the message
            ' names this function.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0) 'スタックフレームを取得
            PO_ErrMsg = ex.Message & (ControlChars.CrLf & ControlChars.CrLf) &
                        sf.GetMethod.ReflectedType.ToString() & ControlChars.CrLf &
                         sf.GetMethod.Name
        End Try
    End Function


#End Region
End Class
