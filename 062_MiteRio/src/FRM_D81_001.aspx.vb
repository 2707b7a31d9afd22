' Handles user input for a slip-entry screen: header lookups for the person code and the memo
' code, a currency rate field, a supplier-slip picker dialog, and a detail spreadsheet edited
' through floating editor controls, plus the F5 to F11 function keys. Lookups call FK02 search
' methods that return 0 on success and leave the chosen record in a shared FK02 field, which is
' then copied into this form's fields and labels. Each detail record spans m_SpdInfo.DanSuu sheet
' rows, so the sheet handlers first round the current row down to the record's first row. Most
' edits end by calling ChangeKosinBtnStateToCanUse, and F5 dispatches on m_Mode to insert, update
' or delete.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Imports FarPoint.Win.Spread.CellType

Imports GrapeCity.Framework.InputMan

Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

#Region "イベント"
    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  txtTanCd
    '*  機能名   ：  KeyDown 
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub txtTanCd_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTanCd.KeyDown
        ' --------------------
        ' Tab,Space,F4 を判定
        ' --------------------

        Select Case True

            ' Select Case True runs the first case whose condition holds, so Enter always moves
            ' focus, even on a read-only field, and the lookup case is reached only for Space or
            ' F4.
            Case e.KeyCode = Keys.Enter

                ' Handled is set before focus moves. Not e.Shift is passed as an argument, so the
                ' direction argument flips when Shift is held with Enter.
                e.Handled = True
                '次の入力項目へフォーカスをセットする
                Com09.SetFocusToNextControl(Me, DirectCast(sender, System.Windows.Forms.Control), Not e.Shift, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)

            ' Space and F4 open the lookup only while the code box is editable; on a read-only box
            ' these keys are left unhandled and reach the control as usual.
            Case Not txtTanCd.ReadOnly AndAlso (e.KeyCode = Keys.Space OrElse e.KeyCode = Keys.F4)

                ' Handled is set whether or not the lookup dialog returns a selection.
                e.Handled = True

                ' ----------------
                ' 担当者 参照画面
                ' ----------------
                If FK02.FK02_Search_Tanto(txtTanCd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) = 0 Then
                    ' --- 更新判定によるModified変更
                    If txtTanCd.Text <> FK02.gusrFK02_Tanto.TAN_CD Then
                        ' The update button is enabled only when the lookup returned a code
                        ' different from the text already in the box; choosing the same code again
                        ' leaves the button as it was.
                        ChangeKosinBtnStateToCanUse()
                    End If

                    ' m_Tanto is taken from the lookup result and becomes the source for the code
                    ' and both labels below; the Validating handler fills it the same way.
                    m_Tanto = FK02.gusrFK02_Tanto   '2014.09.01 既存のインスタンスを使用する

                    With m_Tanto
                        ' The code is written first and Modified is cleared right after, so the
                        ' Validating handler sees the dialog's value as unchanged and does not
                        ' search it a second time.
                        txtTanCd.Text = .TAN_CD
                        ' フォーカスがEnterで来た場合の対応
                        txtTanCd.Modified = False
                        ' Both labels come from the same record as the code, so the code, name and
                        ' business-unit labels always match after a successful pick.
                        lblTanRm.Text = .TAN_RM
                        lblJigyouRm.Text = .JIGYOU_RM
                    End With
                End If

        End Select

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  txtTanCd
    '*  機能名   ：  Validating 
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub txtTanCd_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating

        ' 変更が無い場合、処理終了
        If Not txtTanCd.Modified Then Exit Sub

        ' Validating does work only on a changed value. An empty code clears m_Tanto and both
        ' labels, and a code the search rejects is treated the same way.
        If txtTanCd.Text <> "" Then

            ' Here the second argument is False, unlike the key handler's True, and the last
            ' argument is empty rather than m_sKnskInitJigyouCd; a return of 0 is taken as found.
            If FK02.FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then
                With FK02.gusrFK02_Tanto
                    ' m_Tanto is refreshed from the lookup result before the box and labels are
                    ' set, keeping the held person and the display in step.
                    m_Tanto = FK02.gusrFK02_Tanto   '2014.09.01 既存のインスタンスを使用する

                    With m_Tanto
                        ' The code box is overwritten with TAN_CD from the record rather than left
                        ' as the user typed it.
                        txtTanCd.Text = .TAN_CD
                        lblTanRm.Text = .TAN_RM
                        lblJigyouRm.Text = .JIGYOU_RM
                    End With
                End With


            Else
                ' On a failed search the held person is reset with Initialize and the code and
                ' labels are blanked, so an unknown code does not stay on screen.
                m_Tanto.Initialize()
                txtTanCd.Text = ""
                lblTanRm.Text = ""
                lblJigyouRm.Text = ""
            End If

        Else

            ' The empty-code path does the same reset as a failed search, leaving no person
            ' selected.
            m_Tanto.Initialize()
            txtTanCd.Text = ""
            lblTanRm.Text = ""
            lblJigyouRm.Text = ""

        End If

        ' Modified is cleared on every path, so the next Validating is skipped until the user
        ' edits the code again.
        txtTanCd.Modified = False

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  txtTekiCd
    '*  機能名   ：  KeyDown 
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub txtTekiCd_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTekiCd.KeyDown
        ' --------------------
        ' Tab,Space,F4 を判定
        ' --------------------
        Select Case True

            ' Same order as the person code: Enter is checked first, so it moves focus even when
            ' the memo code box is read-only.
            Case e.KeyCode = Keys.Enter

                e.Handled = True
                '次の入力項目へフォーカスをセットする
                Com09.SetFocusToNextControl(Me, DirectCast(sender, System.Windows.Forms.Control), Not e.Shift, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)

            ' The memo lookup follows the person-code flow, but its search takes only the code and
            ' the interactive flag, and it fills two name boxes instead of labels.
            Case Not txtTekiCd.ReadOnly AndAlso (e.KeyCode = Keys.Space OrElse e.KeyCode = Keys.F4)

                e.Handled = True

                ' ----------------
                ' 摘要候補   参照画面
                ' ----------------

                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) = 0 Then
                    ' --- 更新判定によるModified変更
                    If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                        ' As with the person code, the update button is enabled only when the
                        ' chosen memo code differs from the current text.
                        ChangeKosinBtnStateToCanUse()
                    End If

                    With FK02.gusrFK02_Tekiyou
                        ' Writing the code and then clearing Modified keeps the Validating handler
                        ' from searching the dialog's value again.
                        txtTekiCd.Text = .TEKI_CD
                        ' フォーカスがEnterで来た場合の対応
                        txtTekiCd.Modified = False
                        ' Both name boxes are overwritten with the memo record's names, replacing
                        ' anything already typed there.
                        txtTekiNm1.Text = .TEKI_NM1
                        txtTekiNm2.Text = .TEKI_NM2
                    End With
                End If

        End Select

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  txtTekiCd
    '*  機能名   ：  Validating 
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub txtTekiCd_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtTekiCd.Validating

        ' 変更が無い場合、処理終了
        If Not txtTekiCd.Modified Then Exit Sub

        ' Unlike the person code, an empty memo code changes nothing here: the name boxes keep
        ' their text and only Modified is cleared.
        If txtTekiCd.Text <> "" Then

            ' The non-interactive search (False) is used on leaving the box; 0 is taken as found.
            If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, False) = 0 Then
                With FK02.gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With
            Else
                ' A code the search rejects blanks the code and both name boxes.
                txtTekiCd.Text = ""
                txtTekiNm1.Text = ""
                txtTekiNm2.Text = ""
            End If

        End If

        ' Clearing Modified on every path stops a repeat search until the memo code is edited
        ' again.
        txtTekiCd.Modified = False

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  btnSirDenSelect
    '*  機能名   ：  Click
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub btnSirDenSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnSirDenSelect.Click

        ' Any exception is turned into text in sErrMsg and shown once in the Finally block, after
        ' the dialog has been disposed.
        Dim sErrMsg As String = ""
        Dim frm As FRM_D81_002 = Nothing

        Try

            ' g_SirDenSelect carries data both ways: the supplier and currency are set here, and
            ' its OK flag, currency and totals are read back after the dialog closes.
            With g_SirDenSelect
                .Sihsk = m_Sirsk
                .TUKA_CD = lblTuka.Text
                ' IsOkClick is reset before the dialog opens so a True left from an earlier use is
                ' not read as a confirmation now.
                .IsOkClick = False

                ' The picker dialog is created for the current record's DATA_NO.
                frm = New FRM_D81_002(m_Target.DATA_NO)
                '---------------------------------------
                '査収伝票選択
                '---------------------------------------
                frm.ShowDialog(Me)
                ' Disposing and clearing frm here means the Finally block disposes it only when an
                ' exception left it open.
                frm.Dispose()
                frm = Nothing

                ' Only a confirmed pick changes the form; cancelling leaves the currency, rate and
                ' totals as they were.
                If g_SirDenSelect.IsOkClick = True Then

                    With g_SirDenSelect
                        lblTuka.Text = .TUKA_CD
                        ' 通貨が"JPY"の場合はレートを非活性にし、円以外の時だけレートを反映する
                        If lblTuka.Text = "JPY" Then
                            ' For yen the rate is fixed at 1 and the box disabled; for any other
                            ' currency the box is enabled and the rate is looked up from the
                            ' currency and the slip date.
                            txtRate.Enabled = False
                            txtRate.Value = 1
                        Else
                            txtRate.Enabled = True

                            txtRate.Value = FK25_GetRate(lblTuka.Text, txtDenYmd.Text)

                        End If

                        ' Both totals are shown through SetNumericLabelText; the rate box's
                        ' Validating handler later reads these labels back as numbers.
                        SetNumericLabelText(lblSirGokei_Yen, .SirGokei_Yen)
                        SetNumericLabelText(lblSirGokei_Gaika, .SirGokei_Gaika)
                        ' The yen and foreign totals are passed with the rate just set, which is
                        ' why the rate is settled before this call.
                        SpdAutoAdd_GaikaMeisai(.SirGokei_Yen, .SirGokei_Gaika, txtRate.Value.Value)

                        ChangeKosinBtnStateToCanUse()

                    End With

                End If

            End With

            ' Focus moves on from the button whether or not a slip was picked.
            Com09.SetFocusToNextControl(Me, btnSirDenSelect, True, True, True)

        Catch ex As Exception

            ' GetFrame(0) of a trace taken here is this handler, so the message names this class
            ' and method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If frm IsNot Nothing Then
                Try
                    frm.Dispose()
                    frm = Nothing
                Catch ex As Exception
                End Try
            End If

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  txtRate
    '*  機能名   ：  Validating
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub txtRate_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtRate.Validating

        ' 変更が無い場合、処理終了
        If Not txtRate.Modified Then Exit Sub

        ' Recalculation needs a rate value and both total labels parsing as numbers; if either
        ' label is not numeric, for example empty, nothing is recalculated.
        If txtRate.Value.HasValue AndAlso IsNumeric(lblSirGokei_Yen.Text) AndAlso IsNumeric(lblSirGokei_Gaika.Text) Then
            ' The totals are taken back from the labels, so the figures shown are the ones
            ' recalculated with the new rate.
            SpdAutoAdd_GaikaMeisai(CDec(lblSirGokei_Yen.Text), CDec(lblSirGokei_Gaika.Text), txtRate.Value.Value)
        End If

        ' Modified is cleared even when nothing was recalculated, so the same value is not
        ' processed again.
        txtRate.Modified = False

    End Sub


    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  chkDenchoUpload
    '*  機能名   ：  CheckedChanged
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub chkDenchoUpload_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkDenchoUpload.CheckedChanged

        ' Any change of the tick enables the update button, whether it comes from the user or from
        ' code.
        ChangeKosinBtnStateToCanUse()

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  chkDenchoUpload
    '*  機能名   ：  EnabledChanged
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub chkDenchoUpload_EnabledChanged(sender As Object, e As System.EventArgs) Handles chkDenchoUpload.EnabledChanged

        With chkDenchoUpload

            ' The back colour follows Enabled, so a disabled box shows CtlDef.lockedBackColor
            ' instead of the background behind it.
            If .Enabled = True Then
                .BackColor = Color.Transparent
            Else
                .BackColor = CtlDef.lockedBackColor
            End If

        End With

    End Sub
    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  txtEditorStr_Nm
    '*              txtEditorNum
    '*              ※すべてのエディタ　
    '*  機能名   ：  DropDownOpen
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub txtEditor_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening
        ' --------------------
        ' 選択リストを開こうとした場合にキャンセルして参照画面を開くように促す
        ' --------------------
        e.Cancel = True
        ' The list is never shown; a made-up F4 key event is passed to the editor's own KeyDown
        ' handler, so opening the dropdown acts like asking for the lookup.
        Dim keyE_F4 As New System.Windows.Forms.KeyEventArgs(Keys.F4)

        ' Only the name and numeric editors have a case; for txtEditorStr_Cd the dropdown is
        ' cancelled and nothing else happens.
        Select Case DirectCast(sender, System.Windows.Forms.Control).Name

            Case txtEditorStr_Nm.Name

                txtEditorStr_Nm_KeyDown(sender, keyE_F4)

            Case txtEditorNum.Name

                txtEditorNum_KeyDown(sender, keyE_F4)

        End Select

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  txtEditorYmd
    '*              txtEditorNum
    '*              ※すべてのエディタ　
    '*  機能名   ：  GotFocus
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub txtEditor_GotFocus(sender As Object, e As System.EventArgs) Handles txtEditorYmd.GotFocus, txtEditorNum.GotFocus, txtEditorStr_Cd.GotFocus, txtEditorStr_Nm.GotFocus _
                                                                                 , cboEditor_Denku.GotFocus, cboEditor_Koza.GotFocus, cboEditor_Bikou.GotFocus

        ' ShowSetumei gets an empty text with the current row and column on each editor's focus.
        ShowSetumei("", m_curRow, m_curCol)

        ' TypeName compares the runtime class name, so only controls whose class is exactly
        ' Ctl_GcColorDate get the selection set.
        If TypeName(sender) = "Ctl_GcColorDate" Then

            With DirectCast(sender, Ctl_GcColorDate)

                If Not IsNothing(.Value) Then
                    ' When the date has a value, two characters starting after the first four are
                    ' selected; an empty date keeps the default selection.
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If

            End With

        End If

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  txtEditorYmd
    '*              txtEditorNum
    '*              ※すべてのエディタ　
    '*  機能名   ：  KeyDown
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub txtEditor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtEditorYmd.KeyDown _
                                                                                , cboEditor_Denku.KeyDown, cboEditor_Koza.KeyDown, cboEditor_Bikou.KeyDown
        ' --------------------
        ' ドロップダウン中 または {ESC,Enter} が押されていればカーソル移動をしないよう制御する
        ' --------------------
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False AndAlso Not e.Handled Then
            ' Passing the key on only while the list is closed lets arrow keys work inside an open
            ' list instead of moving between cells.
            FncItiranKeyDown(sender, e)
        End If

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  txtEditorStr_Nm
    '*  機能名   ：  KeyDown
    '*  機能説明 ：  一覧入力エディタ
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub txtEditorStr_Nm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtEditorStr_Nm.KeyDown

        Dim sErrMsg As String = "" '返し値
        Dim nRow As Integer
        Dim sRetu_Zenkai As String = ""

        Try
            ' nRow is the first sheet row of the record holding the current cell: with DanSuu 2
            ' and m_curRow 5, 5 Mod 2 is 1, so nRow is 4.
            nRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            Select Case e.KeyCode

                Case Keys.F4, Keys.Space '参照

                    ' The editor's Tag selects the behaviour; only Tag 10 reacts to F4 or Space.
                    Select Case CInt(txtEditorStr_Nm.Tag)

                        Case 10
                            '得意先コード of セルから得意先名称を逆引き
                            e.Handled = True
                            ' 状態に関わらず得意先名を検索させる
                            With m_SpdInfo.Fld(15)
                                ' The customer code is read from field 15 of the same record, at
                                ' the record's first row plus that field's Dan offset, and the
                                ' lookup starts from that code.
                                Dim wkString As String = SpdComm.GetCellValue_String(spd1_Main, nRow + .Dan, .Retu)
                                ' SiyoOnTeisi is passed here where the header lookup passes
                                ' SiyoOn, and a 0 return is taken as a customer chosen.
                                If FK02.FK02_Search_Toksk(wkString, True, FK02.FK02Siyokbn.SiyoOnTeisi, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                                    m_MeisaiInput_Toksk = FK02.gusrFK02_Toksk
                                    With txtEditorStr_Nm
                                        ' Modified is set True just for the CellUpdateFromEditor
                                        ' call and cleared right after, so the call sees the
                                        ' editor as changed while later handlers see it as
                                        ' settled.
                                        .Text = m_MeisaiInput_Toksk.TOKSK_RM
                                        .Modified = True
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Nm.Modified = False
                                    End With
                                End If
                            End With
                    End Select

                Case Keys.Delete, Keys.Back '消去

                    Select Case CInt(txtEditorStr_Nm.Tag)

                        Case 10

                            ' Delete or Backspace on an empty name does nothing here and the key
                            ' goes on to FncItiranKeyDown; on a filled name it clears the held
                            ' customer, the editor and the cell.
                            If txtEditorStr_Nm.Text <> "" Then
                                '選択された時は+gcNullを格納
                                e.Handled = True
                                m_MeisaiInput_Toksk.Initialize()
                                With txtEditorStr_Nm
                                    .Text = ""
                                    .Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                End With
                            End If
                    End Select

                    ' 備考の前行コピー対応（Ctrl＋F 押下時に前行の値を入力）
                Case Keys.F

                    ' Ctrl+F without Alt or Shift copies only when the record is not the first
                    ' one; for the top record nRow is 0, which fails nRow >= DanSuu.
                    If e.Control AndAlso Not e.Alt AndAlso Not e.Shift AndAlso nRow >= m_SpdInfo.DanSuu Then
                        ' 直上の行の内容を備考に設定

                        Select Case CInt(txtEditorStr_Nm.Tag)

                            Case 9

                                e.Handled = True

                                ' The source cell is field 9 of the record above: with DanSuu 2,
                                ' nRow 4 and Fld(9).Dan 1, the row read is 4 - 2 + 1 = 3.
                                sRetu_Zenkai = SpdComm.GetCellValue_String(spd1_Main, nRow - m_SpdInfo.DanSuu + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu)

                                With txtEditorStr_Nm
                                    ' The copied text goes through the same Modified and
                                    ' CellUpdateFromEditor steps as a lookup, so the cell is
                                    ' written at once.
                                    .Text = sRetu_Zenkai
                                    .Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                End With

                        End Select
                    End If
            End Select

            ' Keys left unhandled, all other keys and the cases above whose conditions failed, go
            ' on to the shared sheet navigation.
            If Not e.Handled Then
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  txtEditorNum
    '*  機能名   ：  KeyDown
    '*  機能説明 ：  一覧入力エディタ
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub txtEditorNum_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow

        Dim sErrMsg As String = ""

        Try
            Select Case e.KeyCode
                ' This handler also receives KeyDownArrow, and none of its cases set Handled.
                Case Keys.Delete, Keys.Back '消去

                    With txtEditorNum
                        ' Delete or Backspace resets the sign mode only when the whole text is
                        ' selected; a partial delete keeps it.
                        If .SelectedText = .Text Then
                            Select Case CInt(txtEditorNum.Tag)
                                ' Tags 7 and 8 are the only numeric fields whose sign mode is
                                ' reset here.
                                Case 7, 8
                                    If .ValueSign <> ValueSignControl.NoControl Then
                                        .ValueSign = ValueSignControl.NoControl
                                    End If
                            End Select
                        End If
                    End With

                ' Both plus keys, main keyboard and keypad, reset the sign mode to NoControl on
                ' Tag 7 or 8 fields, the same reset as a full clear.
                Case Keys.Add, Keys.Oemplus
                    With txtEditorNum
                        Select Case CInt(txtEditorNum.Tag)
                            Case 7, 8
                                If .ValueSign <> ValueSignControl.NoControl Then
                                    .ValueSign = ValueSignControl.NoControl
                                End If
                        End Select
                    End With

            End Select

            ' Since the cases above never set Handled, the key reaches FncItiranKeyDown unless an
            ' earlier handler already set it.
            If Not e.Handled Then
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  cboEditableType
    '*  機能名   ：  KeyPress
    '*  機能説明 ：  一覧入力エディタはKeyPress時に文字を書き換えることができるため、保留
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub cboEditableType_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboEditor_Bikou.KeyPress
        ' --------------------
        ' スペースが押された場合にドロップダウンを開閉するよう制御する
        ' --------------------
        If CStr(e.KeyChar) = "　" Then
            ' Only the full-width space is caught; it opens or shuts the list instead of being
            ' typed, and a half-width space is not checked here.
            e.Handled = True
            DirectCast(sender, Ctl_GcColorCombo).DroppedDown = Not DirectCast(sender, Ctl_GcColorCombo).DroppedDown
        End If

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  spd1
    '*  機能名   ：  ButtonClicked
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub spd1_ButtonClicked(sender As System.Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spd1.ButtonClicked

        Dim nFldIdx As Integer
        Dim nDanIdx As Integer

        ' 行、列から Fld & Dan 位置を取得
        SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, nFldIdx, nDanIdx)

        ' GetSpdFldIdx turns the clicked sheet cell into a field index and a Dan row within the
        ' record; only fields 0 and 11 react, and other buttons do nothing here.
        Select Case nFldIdx

            ' The row inputs are adjusted before the update button is enabled, so the button
            ' change follows the adjusted state.
            Case 0  ' 削除チェック

                ' 画面明細部の入力(Disabled項目のクリアや、Fld入力文字の調整) 2013.07.30
                SpdInput_On_DelChk(nDanIdx)

                ChangeKosinBtnStateToCanUse()

            Case 11   ' 売上未統合対応
                ChangeKosinBtnStateToCanUse()

        End Select

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  spd1
    '*  機能名   ：  CellClick
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub spd1_CellClick(sender As System.Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellClick

        Dim sErrMsg As String = ""

        Try

            ' The row menu needs a right click on a row header and edit permission, and
            ' ChangeMenuEnabled must return 0 for that row; otherwise no menu appears.
            If e.RowHeader AndAlso e.Button = System.Windows.Forms.MouseButtons.Right AndAlso m_GamenKyoka.EditValue Then
                If ChangeMenuEnabled(e.Row, sErrMsg) = 0 Then
                    mnuSpd.Show(spd1, e.X, e.Y)
                End If
            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  spd1
    '*  機能名   ：  EnabledChanged
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub spd1_EnabledChanged(sender As Object, e As System.EventArgs) Handles spd1.EnabledChanged

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  spd1
    '*  機能名   ：  Enter
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub spd1_Enter(sender As Object, e As System.EventArgs) Handles spd1.Enter

        ' A mouse press leaves m_SpdMouseDownFlg set, so focus stays where the click put it; entry
        ' by keyboard moves focus on to the editor if it is visible and enabled.
        If Not m_SpdMouseDownFlg Then
            If m_curEditor IsNot Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                m_curEditor.Focus()
            End If
        End If

        ' The flag is reset after each entry, so it applies to one mouse press only.
        m_SpdMouseDownFlg = False

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  spd1
    '*  機能名   ：  EnterCell
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub spd1_EnterCell(sender As System.Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spd1.EnterCell

        ' EnterCell also clears the flag, then shows the editor over the cell being entered.
        m_SpdMouseDownFlg = False

        ShowEditor(e.Row, e.Column, True, False)

    End Sub


    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  spd1
    '*  機能名   ：  SpdKeyDown
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    ''
    '***************************************************************************************************
    Private Sub spd1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        ' ******************************************************************************
        ' スプレッドで横一覧入力でフォーカスやキー操作を制御
        ' ******************************************************************************
        FncItiranKeyDown(sender, e)

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  spd1
    '*  機能名   ：  LeaveCell
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub spd1_LeaveCell(sender As System.Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell

        m_SpdMouseDownFlg = False

        ' Each cell move hides the editor here and EnterCell shows one at the new cell.
        HideEditor(True)

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  spd1
    '*  機能名   ：  LeftChange
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub spd1_LeftChange(sender As System.Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spd1.LeftChange
        ' **********************************************************************************
        ' スプレッドのスクロールに合わせてエディタ位置を移動
        ' **********************************************************************************

        If m_curEditor IsNot Nothing AndAlso m_curCol >= spd1_Main.FrozenColumnCount Then
            ' Horizontal scrolling moves only non-frozen columns, so the editor is repositioned
            ' only when its column is past the frozen ones.
            ResizeEditor()
        End If

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  spd1
    '*  機能名   ：  MouseDown
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub spd1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles spd1.MouseDown
        '--------------
        ' Enter時にエディタのフォーカスをセットする必要があるかをマウス操作によるフラグで判定する
        '--------------
        m_SpdMouseDownFlg = True

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  spd1
    '*  機能名   ：  TopChange
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub spd1_TopChange(sender As System.Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spd1.TopChange
        ' **********************************************************************************
        ' スプレッドのスクロールに合わせてエディタ位置を移動
        ' **********************************************************************************
        If m_curEditor IsNot Nothing AndAlso m_curRow >= spd1_Main.FrozenRowCount Then
            ' Vertical scrolling moves only non-frozen rows, so the editor is repositioned only
            ' when its row is below the frozen ones.
            ResizeEditor()
        End If

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  pnlBd_Spd
    '*  機能名   ：  Leave
    '*  機能説明 ：  
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub pnlBd_Spd_Leave(sender As System.Object, e As System.EventArgs) Handles pnlBd_Spd.Leave
        ' Leaving the sheet panel writes any pending editor text into its cell; the active control
        ' at that moment is passed to CellUpdateFromEditor.
        CellUpdateFromEditor(Me.ActiveControl)
    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  メニュー
    '*  機能名   ：  Click
    '*  機能説明 ：  行の挿入
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub mnuRowIns_Click(sender As System.Object, e As System.EventArgs) Handles mnuRowIns.Click

        Dim sErrMsg As String = "" '返し値

        Try

            Dim nRow As Integer
            ' nRow is the current record's first row, so the new record is added at a record
            ' boundary and never splits a record's rows.
            nRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' --------------------
            ' 新しい行の挿入
            ' --------------------
            With m_DenkuSha(m_nInitDenkuIdx)
                ' The new record is filled with the default slip type taken from m_DenkuSha at
                ' m_nInitDenkuIdx.
                SpdAddNewRow(nRow, .DENKU_CD, .DENKU_RM)
            End With

            ' Row numbers are reassigned after the insert, since the rows below have shifted.
            SpdReNumber()

            ' --------------------
            ' エディタが表示されて無い場合は表示する
            ' --------------------
            HideEditor(True)
            With m_SpdInfo.Fld(1)
                ' The editor opens on field 1 of the new record, at its first row plus that
                ' field's Dan.
                ShowEditor(nRow + .Dan, .Retu, True, False)
            End With

            ' 合計のリフレッシュ
            RefreshTotal(-1)

            ' Totals are refreshed before the update button is enabled, so the screen shows the
            ' new record's effect first.
            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  メニュー
    '*  機能名   ：  Click
    '*  機能説明 ：  行を上に移動
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub mnuRowUp_Click(sender As System.Object, e As System.EventArgs) Handles mnuRowUp.Click

        Dim sErrMsg As String = "" '返し値

        Try

            Dim nRow As Integer
            ' With DanSuu 2 and m_curRow 5, nRow is 4, so the block of sheet rows 4 to 5 is
            ' swapped with rows 2 to 3.
            nRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' --------------------
            ' 選択行を上に移動
            ' --------------------
            spd1_Main.SwapRange(nRow, -1, nRow - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

            ' Numbering is redone after the swap because the two records have traded places.
            SpdReNumber()

            ' --------------------
            ' エディタが表示されて無い場合は表示する
            ' --------------------
            HideEditor(True)
            ' The editor is reopened DanSuu rows higher at the same column, so it stays on the
            ' record that moved: row 5 becomes row 3.
            ShowEditor(m_curRow - m_SpdInfo.DanSuu, m_curCol, True, False)

            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  メニュー
    '*  機能名   ：  Click
    '*  機能説明 ：  行を下に移動
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub mnuRowDown_Click(sender As System.Object, e As System.EventArgs) Handles mnuRowDown.Click

        Dim sErrMsg As String = "" '返し値

        Try

            Dim nRow As Integer
            ' The record's first row is found the same way as for moving up; the swap target is
            ' the block DanSuu rows lower.
            nRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' --------------------
            ' 選択行を下に移動
            ' --------------------
            spd1_Main.SwapRange(nRow, -1, nRow + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

            SpdReNumber()

            ' --------------------
            ' エディタが表示されて無い場合は表示する
            ' --------------------
            HideEditor(True)
            ' The editor follows the moved record DanSuu rows down at the same column: with DanSuu
            ' 2, row 5 becomes row 7.
            ShowEditor(m_curRow + m_SpdInfo.DanSuu, m_curCol, True, False)

            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '***************************************************************************************************
    '*  ｺﾝﾄﾛｰﾙ   ：  メニュー
    '*  機能名   ：  Click
    '*  機能説明 ：  明細の入力ヒント
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Private Sub mnuHint_Click(sender As System.Object, e As System.EventArgs) Handles mnuHint.Click

        MessageBox.Show("【相殺得意先先】" & vbCrLf &
                        "  ・直接手入力はできません。" & vbCrLf &
                        "  ・相殺伝区選択時に仕入先マスタで登録している相殺得意先が自動セットされますので、" & vbCrLf &
                        "  　変更したい場合は Space もしくは F4 キーで得意先参照画面から選択して" & vbCrLf &
                        "    下さい。" & vbCrLf &
                        "  ・クリアしたい場合は Delete キーを押して下さい。" & vbCrLf &
                        vbCrLf &
                        "【前行コピー】" & vbCrLf &
                        "  ・備考のセルで、Ctrl＋F キーを押すと、一つ上の行の内容を" & vbCrLf &
                        "  　コピー入力できます。" & vbCrLf &
                        vbCrLf &
                        "【行の挿入】" & vbCrLf &
                        "  ・最終行以外のセルで、Ctrl＋I キーを押すか、もしくは、" & vbCrLf &
                        "  　行ヘッダを右クリック→行の挿入 で、新規入力行を挿入します。" & vbCrLf &
                        vbCrLf &
                        "【行を上に移動】" & vbCrLf &
                        "  ・先頭行以外のセルで、Ctrl＋U キーを押すか、もしくは、" & vbCrLf &
                        "  　行ヘッダを右クリック→行を上に移動 で、行ごと上に移動できます。" & vbCrLf &
                        vbCrLf &
                        "【行を下に移動】" & vbCrLf &
                        "  ・最終行以外のセルで、Ctrl＋D キーを押すか、もしくは、" & vbCrLf &
                        "  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。",
                        "明細の入力ヒント", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

#End Region

#Region "機能ボタン"

    '***************************************************************************************************
    '*  機能     ：  ファンクション処理
    '*  機能説明 ：  確定処理
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*　
    '***************************************************************************************************
    Protected Overrides Sub SubF5Syori()
        ' **********************************************
        '　Ｆ５ ... 確定(登録、更新、論理削除)
        ' **********************************************

        Select Case m_Mode

            ' F5 acts on the second step of each mode; DoujiSousai inserts like Add_2 but passes
            ' True.
            Case MyMode.Add_2     '追加モード

                SubDataInsert(False)

            Case MyMode.Edit_2     '修正モード

                SubDataUpdate()

            Case MyMode.Delete_2   '削除モード

                SubDataDelete()

            Case MyMode.DoujiSousai   '同時相殺登録モード

                SubDataInsert(True)

        End Select

    End Sub


    '***************************************************************************************************
    '*  機能     ：  ファンクション処理
    '*  機能説明 ：  取消処理
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*  
    '***************************************************************************************************
    Protected Overrides Sub SubF6Syori()

        ' *****************************************
        '　Ｆ６ ... 取消し
        ' *****************************************

        SubModeInit()

    End Sub

    '***************************************************************************************************
    '*  機能     ：  ファンクション処理
    '*  機能説明 ：  新規追加処理
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*
    '***************************************************************************************************
    Protected Overrides Sub SubF7Syori()

        ' *****************************************
        '　Ｆ７ ... 新規追加処理
        ' *****************************************

        SubModeAdd_1()

    End Sub

    '***************************************************************************************************
    '*  機能     ：  ファンクション処理
    '*  機能説明 ：   修正処理
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*　
    '***************************************************************************************************
    Protected Overrides Sub SubF8Syori()

        ' Edit and delete share SubModeEdit_1 and differ only in the mode passed.
        SubModeEdit_1(MyMode.Edit_1)

    End Sub

    '***************************************************************************************************
    '*  機能     ：  ファンクション処理
    '*  機能説明 ：  削除処理
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*　
    '***************************************************************************************************
    Protected Overrides Sub SubF9Syori()

        SubModeEdit_1(MyMode.Delete_1)

    End Sub

    '***************************************************************************************************
    '*  機能     ：  ファンクション処理
    '*  機能説明 ：  コピー処理
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '***************************************************************************************************
    Protected Overrides Sub SubF10Syori()

        Dim sErrMsg As String = ""
        Dim frm As FRM_D81_004 = Nothing

        Try

            ' g_CopySetting takes the old slip's number, supplier and payee from m_ShaOld and the
            ' new supplier from m_Sirsk, trimmed, before the copy dialog opens.
            With g_CopySetting
                .Old_DATA_NO = m_ShaOld.DATA_NO
                .Old_SIRSK_CD = m_ShaOld.SIRSK_CD
                .Old_SIRSK_NM1 = m_ShaOld.SIRSK_NM1
                .Old_SIRSK_NM2 = m_ShaOld.SIRSK_NM2
                .Old_SIHSK_CD = m_ShaOld.SIHSK_CD
                .New_SIRSK_CD = m_Sirsk.CD.Trim
                .New_SIRSK_NM1 = m_Sirsk.NM1.Trim
                .New_SIRSK_NM2 = m_Sirsk.NM2.Trim
            End With

            frm = New FRM_D81_004(m_clsSirsk)
            frm.ShowDialog(Me)
            ' Any result other than OK ends the method here; the Finally block then disposes the
            ' dialog and no copy is made.
            If frm.DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub

            frm.Dispose()
            frm = Nothing

            ' SubModeCopyAdd_2 runs only after an OK result and after the dialog has been
            ' disposed.
            Call SubModeCopyAdd_2()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If frm IsNot Nothing Then
                Try
                    frm.Dispose()
                    frm = Nothing
                Catch ex As Exception
                End Try
            End If

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '***************************************************************************************************
    '*  機能     ：  ファンクション処理
    '*  機能説明 ：  なし
    '*  備考     ： 
    '*
    '*  【処理概要】
    '*
    '*　
    '***************************************************************************************************
    Protected Overrides Sub SubF11Syori()

    End Sub

    '----------------------------------------------------------------------------------------------

#End Region

End Class
