' Handles keys typed into two cell editors of the form's detail grid: a code editor and a name
' editor. Each editor's Tag holds the index of the field being edited. Key presses open lookup
' dialogs or search master data, keep the chosen record in a form field such as m_MeisaiInput_Hin,
' put its code in the editor and push it to the grid through CellUpdateFromEditor. Each handler
' works on the first grid row of the current record and hands unhandled keys to FncItiranKeyDown.
' A full-width space and a text filter on the name editor feed the same flow.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

    '画面タイトル

    'HDパネル高

    Private Sub txtEditorStr_Cd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditorStr_Cd.KeyDown
        ' Handles the code editor for fields 3, 7 and 22. It acts on F3, Space, F4, Delete,
        ' Backspace and Enter, and forwards any key it leaves unhandled to FncItiranKeyDown.
        ' Errors are caught and shown in a message box from Finally instead of propagating.
        Dim strMsg As String = ""
        Dim intRetCODE As Integer
        Dim gThisRow As Integer
        Dim typKnskInitJoken As typHinKnskInitJoken = Nothing
        Dim objTag As Object
        Dim nTagCol As Integer
        ' Captured before any branch changes the editor, so the searches still receive the typed
        ' text through gusrFK02_HinCdTop even after a failed Enter lookup has cleared the editor.
        Dim keyHinCdGet As String = txtEditorStr_Cd.Text
        Dim bCanUse As Boolean = False
        Dim strSearchSiyo As String
        Dim typJyuMeiSel As FK03JyuMei.gtypFK03JyuMei = Nothing

        Try

            ' Rounds the current row down to the first row of its record, since each record spans
            ' DanSuu grid rows. With DanSuu 2 and m_curRow 7, 7 Mod 2 is 1, so gThisRow is 6.
            ' Fld(n).Dan is then added as field n's row offset inside the record.
            gThisRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            objTag = txtEditorStr_Cd.Tag
            nTagCol = CInt(objTag)
            ' Tells whether the cell behind the editor can be edited; the field-7 branches apply a
            ' lookup result only when this is True.
            bCanUse = SpdComm.GetCellState_Editable(spd1_Main, gThisRow + m_SpdInfo.Fld(nTagCol).Dan, m_SpdInfo.Fld(nTagCol).Retu)
            ' Field 29 of the same record; the value "014" makes every FK02 item search in this
            ' handler pass 2 instead of 1 as its second-to-last argument.
            strSearchSiyo = SpdComm.GetCellValue_String(spd1_Main, gThisRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu)


            Select Case e.KeyCode
                Case Keys.F3
                    ' F3 on field 3 with a non-empty code and the m_nKyokaKbn_HinMst permission
                    ' launches the master program for the trimmed code without waiting; otherwise
                    ' the key is forwarded.
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 3
                            If Not txtEditorStr_Cd.Text.Trim = "" Then
                                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) Then
                                    'リターン消費を無効にする/
                                    e.Handled = True
                                    Call KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                                End If
                            End If
                    End Select
                Case Keys.Space, Keys.F4
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 3
                            If Not txtEditorStr_Cd.ReadOnly Then
                                'リターン消費を無効にする/
                                e.Handled = True
                                ' Search conditions start empty and are filled from one source
                                ' picked by FK01.gunyKNSK_INIT_SIR_HIN: the user's JIGYOU_CD or
                                ' the text of txtSirskCd; any other setting leaves both empty.
                                Call typKnskInitJoken.Initialize()

                                Select Case FK01.gunyKNSK_INIT_SIR_HIN
                                    Case FKDef.genmKnskInitSirHin.TanJigyou
                                        typKnskInitJoken.JigyouCd = m_Tanto.JIGYOU_CD
                                    Case FKDef.genmKnskInitSirHin.Sirsk
                                        typKnskInitJoken.SirskCd = txtSirskCd.Text
                                End Select

                                ' Space opens a single-choice search seeded with the editor text
                                ' and F4 a multi-choice search; both receive the typed text
                                ' through gusrFK02_HinCdTop.
                                If e.KeyCode = Keys.Space Then
                                    FK02.gusrFK02_HinCdTop = keyHinCdGet
                                    If strSearchSiyo = "014" Then
                                        intRetCODE = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", typKnskInitJoken.SirskCd, typKnskInitJoken.JigyouCd, 0, 0, 0, "", 0, 0, 2, 3)
                                    Else
                                        intRetCODE = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", typKnskInitJoken.SirskCd, typKnskInitJoken.JigyouCd, 0, 0, 0, "", 0, 0, 1, 3)
                                    End If
                                    ' Return code 0 means a record was chosen and is in
                                    ' FK02.gusrFK02_Hin; any other code leaves the row and the
                                    ' stored record as they were.
                                    If intRetCODE = 0 Then

                                        'm_MeisaiInput_Hin値更新
                                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                        With txtEditorStr_Cd
                                            .Text = FK02.gusrFK02_Hin.HIN_CD
                                            ' Modified is raised only around CellUpdateFromEditor
                                            ' and cleared right after; the Enter branch re-runs
                                            ' its lookup only while Modified is True.
                                            .Modified = True
                                        End With
                                        Call CellUpdateFromEditor(Nothing)

                                        txtEditorStr_Cd.Modified = False  'クリアしておかないと、KeyPress を押したときに反応する
                                    End If
                                ElseIf e.KeyCode = Keys.F4 Then
                                    FK02.gusrFK02_HinCdTop = keyHinCdGet
                                    If strSearchSiyo = "014" Then
                                        intRetCODE = FK02.FK02_SearchMulti_Hin(FK02.FK02Siyokbn.SiyoOn, "", typKnskInitJoken.SirskCd, typKnskInitJoken.JigyouCd, 0, 0, 0, "", 0, 0, 2, 3)
                                    Else
                                        intRetCODE = FK02.FK02_SearchMulti_Hin(FK02.FK02Siyokbn.SiyoOn, "", typKnskInitJoken.SirskCd, typKnskInitJoken.JigyouCd, 0, 0, 0, "", 0, 0, 1, 3)
                                    End If
                                    ' The Finally block also calls ResumeLayout, so an exception
                                    ' inside the loop does not leave the grid layout suspended.
                                    If intRetCODE = 0 Then
                                        '一旦セルレイアウトを停止する
                                        spd1.SuspendLayout()
                                        'For開始
                                        For intCnt As Integer = FK02.gusrFK02Multi_Hin.Count - 1 To 0 Step -1
                                            ' Selections are written from last to first, each
                                            ' through the editor into the current record. Every
                                            ' selection except index 0 is followed by SpdAddNewRow
                                            ' at gThisRow, using field 29 read again from that
                                            ' record. With three selections, items 2, 1 and 0 are
                                            ' written in that order and two rows are added.
                                            m_MeisaiInput_Hin = FK02.gusrFK02Multi_Hin(intCnt)
                                            With txtEditorStr_Cd
                                                .Text = m_MeisaiInput_Hin.HIN_CD
                                                .Modified = True
                                            End With
                                            Call CellUpdateFromEditor(Nothing)
                                            If intCnt <> 0 Then
                                                Dim strShouKbn As String = SpdComm.GetCellValue_String(spd1_Main, gThisRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu)
                                                SpdAddNewRow(gThisRow, strShouKbn)
                                            End If
                                        Next
                                        '一旦セルレイアウトを再開する
                                        spd1.ResumeLayout()
                                        'リナンバーする
                                        SpdReNumber()
                                        txtEditorStr_Cd.Modified = False
                                    End If
                                End If
                            End If
                        Case 7
                            If e.KeyCode = Keys.F4 Then
                                ' F4 on field 7 opens ShowZaikoBox for the record; its selection
                                ' is stored in m_MeisaiInput_Souko only when the cell is editable
                                ' and the return code is 0.
                                Dim typData As FK13.gtypFK13SelData = Nothing
                                'リターン消費を無効にする/
                                e.Handled = True

                                intRetCODE = ShowZaikoBox(gThisRow, bCanUse, typData)
                                If bCanUse AndAlso intRetCODE = 0 Then
                                    m_MeisaiInput_Souko = typData

                                    With txtEditorStr_Cd
                                        .Text = m_MeisaiInput_Souko.SOUKO_CD
                                        .Modified = True
                                    End With
                                    Call CellUpdateFromEditor(Nothing)

                                    txtEditorStr_Cd.Modified = False
                                End If
                            Else
                                ' Reached only by Space, since this Case covers just Space and F4.
                                ' It searches with the editor text limited to the user's JIGYOU_CD
                                ' and stores the code, name and JIGYOU_CD trimmed.
                                e.Handled = True
                                intRetCODE = FK02.FK02_Search_Souko(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_Tanto.JIGYOU_CD, -1)
                                If bCanUse AndAlso intRetCODE = 0 Then
                                    With m_MeisaiInput_Souko
                                        .Initialize()
                                        .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim()
                                        .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim()
                                        .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim()
                                    End With

                                    With txtEditorStr_Cd
                                        .Text = FK02.gusrFK02_Souko.SOUKO_CD
                                        .Modified = True
                                    End With
                                    Call CellUpdateFromEditor(Nothing)

                                    txtEditorStr_Cd.Modified = False
                                End If
                            End If
                        ' Field 22 opens the same reference dialog for Space and F4 without a
                        ' ReadOnly check.
                        Case 22
                            '受注印刷フラグが"1"のみ参照可能

                            'F4キー押下 or SPACEキー押下
                            e.Handled = True
                            ' The permission argument is True only when FK01_Kengen_CanUse and
                            ' FK01_Kengen_CanSyokai both allow m_nKyokaKbn_JyuDsp; And evaluates
                            ' both calls.
                            intRetCODE = FK03JyuMei.ShowSansyo(Me, "",
                                           False,
                                           CType(129, FK03JyuMei.genmFK03JyuMei_SyukkaFlBit),
                                           FK03JyuMei.genmFK03JyuMei_KanseiOnlyBit.CheckOff,
                                           "",
                                           typJyuMeiSel,
                                           FK01.FK01_Kengen_CanUse(m_nKyokaKbn_JyuDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuDsp),
                                           "", False, False, "", 0)

                            ' Called once the dialog has closed, whatever it returned, with this
                            ' form's handle.
                            FK01.FK01_FncToTopGamen(Me.Handle, "")

                            If intRetCODE = 0 Then
                                ' The whole selected record is kept in m_MeisaiInput_JLineNo; the
                                ' editor shows only its JYU_NO.
                                m_MeisaiInput_JLineNo = typJyuMeiSel

                                With txtEditorStr_Cd
                                    .Text = typJyuMeiSel.JYU_NO
                                    .Modified = True
                                End With
                                Call CellUpdateFromEditor(Nothing)

                                txtEditorStr_Cd.Modified = False
                            End If

                    End Select
                ' On field 22, Delete or Backspace clears a non-empty value together with the
                ' stored record. On an empty field the key stays unhandled and goes to
                ' FncItiranKeyDown.
                Case Keys.Delete, Keys.Back
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 22
                            If Not txtEditorStr_Cd.Text = "" Then
                                'リターン消費を無効にする/
                                e.Handled = True

                                m_MeisaiInput_JLineNo.Initialize()

                                With txtEditorStr_Cd
                                    .Text = ""
                                    .Modified = True
                                End With
                                Call CellUpdateFromEditor(Nothing)

                                txtEditorStr_Cd.Modified = False
                            End If
                    End Select
                ' In a read-only editor Enter does nothing here and is only forwarded.
                Case Keys.Enter
                    If Not txtEditorStr_Cd.ReadOnly Then
                        Select Case CInt(txtEditorStr_Cd.Tag)
                            Case 3
                                ' An edited, non-empty code is looked up directly. The second
                                ' argument is False instead of True, and no JigyouCd or SirskCd
                                ' condition is passed.
                                If txtEditorStr_Cd.Modified Then
                                    If Not txtEditorStr_Cd.Text = "" Then
                                        If strSearchSiyo = "014" Then
                                            intRetCODE = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 2, 3)
                                        Else
                                            intRetCODE = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 1, 3)
                                        End If
                                        If intRetCODE = 0 Then

                                            'm_MeisaiInput_Hin値更新
                                            m_MeisaiInput_Hin = FK02.gusrFK02_Hin

                                            With txtEditorStr_Cd
                                                .Text = FK02.gusrFK02_Hin.HIN_CD
                                                .Modified = True
                                            End With
                                            Call CellUpdateFromEditor(Nothing)

                                            txtEditorStr_Cd.Modified = False
                                        Else
                                            ' A code that is not found is cleared along with
                                            ' m_MeisaiInput_Hin, so the empty-text check below
                                            ' opens the search next. Typing an unknown code and
                                            ' pressing Enter therefore shows the search seeded
                                            ' with the typed text.
                                            txtEditorStr_Cd.Text = ""

                                            m_MeisaiInput_Hin.Initialize()
                                        End If
                                    End If
                                End If

                                ' Reached both when the editor was left empty and when a failed
                                ' lookup just cleared it. A found code skips this, leaving Enter
                                ' unhandled so it reaches FncItiranKeyDown.
                                If txtEditorStr_Cd.Text = "" Then
                                    'リターン消費を無効にする/
                                    e.Handled = True

                                    Call typKnskInitJoken.Initialize()

                                    Select Case FK01.gunyKNSK_INIT_SIR_HIN
                                        Case FKDef.genmKnskInitSirHin.TanJigyou
                                            typKnskInitJoken.JigyouCd = m_Tanto.JIGYOU_CD
                                        Case FKDef.genmKnskInitSirHin.Sirsk
                                            typKnskInitJoken.SirskCd = txtSirskCd.Text
                                    End Select
                                    '検索リセット用に退避
                                    FK02.gusrFK02_HinCdTop = keyHinCdGet
                                    If strSearchSiyo = "014" Then
                                        intRetCODE = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", typKnskInitJoken.SirskCd, typKnskInitJoken.JigyouCd, 0, 0, 0, "", 0, 0, 2, 3)
                                    Else
                                        intRetCODE = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", typKnskInitJoken.SirskCd, typKnskInitJoken.JigyouCd, 0, 0, 0, "", 0, 0, 1, 3)
                                    End If
                                    If intRetCODE = 0 Then

                                        'm_MeisaiInput_Hin値更新
                                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin

                                        With txtEditorStr_Cd
                                            .Text = FK02.gusrFK02_Hin.HIN_CD
                                            .Modified = True
                                        End With
                                        Call CellUpdateFromEditor(Nothing)

                                        txtEditorStr_Cd.Modified = False
                                    End If
                                End If
                            Case 7
                                ' Field 7 looks up an edited code by its trimmed text with no
                                ' JIGYOU_CD condition. On a miss the text and m_MeisaiInput_Souko
                                ' stay unchanged, and Enter is forwarded in either case.
                                If txtEditorStr_Cd.Modified Then
                                    If Not txtEditorStr_Cd.Text = "" Then
                                        '倉庫マスタ
                                        intRetCODE = FK02.FK02_Search_Souko(txtEditorStr_Cd.Text.Trim(), False, FK02.FK02Siyokbn.SiyoOn, "", -1)
                                        If intRetCODE = 0 Then
                                            'm_MeisaiInput_Souko データセット
                                            With m_MeisaiInput_Souko
                                                .Initialize()
                                                .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim()
                                                .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim()
                                                .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim()
                                            End With

                                            With txtEditorStr_Cd
                                                .Text = FK02.gusrFK02_Souko.SOUKO_CD
                                                .Modified = True
                                            End With
                                            Call CellUpdateFromEditor(Nothing)

                                            txtEditorStr_Cd.Modified = False
                                        End If
                                    End If
                                End If
                        End Select

                    End If


            End Select

            ' Keys no branch marked handled, including Enter after a successful lookup, go to the
            ' shared grid key handling.
            If e.Handled = False Then
                Call FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this handler, so the message adds its class and
            ' method name to the exception text.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod().ReflectedType.ToString & vbCrLf &
                     sf.GetMethod().Name
        Finally
            Try
                ' Runs on every path, including when layout was never suspended; the inner Try
                ' stops a failure here from blocking the message below.
                spd1.ResumeLayout()
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    'KeyPressでCtrl+KeyDownによる送り制御するときはリターンを抜く→送り設定の刷新が必要
    Private Sub txtEditorStr_Cd_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEditorStr_Cd.KeyPress
        ' A full-width space (U+3000), as typed through an IME, is consumed and replayed as a
        ' Space KeyDown with new event arguments, so it opens the same searches as a normal space.
        ' Whether that call marks its arguments handled does not affect this event.
        If CStr(e.KeyChar) = ChrW(&H3000) Then   '全角スペース
            'リターン消費を無効にする/
            e.Handled = True
            Dim e2 As System.Windows.Forms.KeyEventArgs
            e2 = New System.Windows.Forms.KeyEventArgs(Keys.Space)
            Call txtEditorStr_Cd_KeyDown(sender, e2)
        End If
    End Sub

    ''' <summary>
    ''' Handles the name editor, whose Tag selects field 4, 5, 20 or 21. F4 on field 4 applies a
    ''' Tekiyou search and moves to the next editable cell. Ctrl+F copies the field's value from the
    ''' previous record. Other keys go to FncItiranKeyDown.
    ''' </summary>
    Private Sub txtEditorStr_Nm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditorStr_Nm.KeyDown
        Dim strMsg As String = ""
        Dim gThisRow As Integer
        Dim objTag As Object
        Dim nTagCol As Integer
        Dim bCanUse As Boolean
        Dim gNextRow As Integer
        Dim gNextCol As Integer
        Dim strTekiGet As String = ""
        Dim keyBikouGet As String = ""
        Dim keyBikouGet2 As String = ""
        Dim strSearchSiyo As String

        Try
            gThisRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            objTag = txtEditorStr_Nm.Tag
            nTagCol = CInt(objTag)
            bCanUse = SpdComm.GetCellState_Editable(spd1_Main, gThisRow + m_SpdInfo.Fld(nTagCol).Dan, m_SpdInfo.Fld(nTagCol).Retu)
            Select Case e.KeyCode
                Case Keys.F4
                    Select Case CInt(txtEditorStr_Nm.Tag)
                        Case 4
                            strSearchSiyo = SpdComm.GetCellValue_String(spd1_Main, gThisRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu)
                            ' Only when field 29 of the record is "090"; otherwise F4 on field 4
                            ' is forwarded unchanged.
                            If strSearchSiyo = "090" Then
                                ' Seeded with txtTekiCd.Text; the update button state changes only
                                ' when the chosen TEKI_CD differs from that text.
                                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) = 0 Then
                                    If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                                        Call ChangeKosinBtnStateToCanUse()
                                    End If
                                    With FK02.gusrFK02_Tekiyou
                                        '摘要欄の状態表示フィールドの更新をエディターのテキストチェンジング中にしてしまうと、エディターの空白が参照されてフィールドデータが空白になってしまう。
                                        Call EditorUpdateFromCell()
                                        'セル Fieldスタティック開く
                                        With m_SpdInfo.Fld(4)
                                            ' The cell receives TEKI_NM1 directly followed by
                                            ' TEKI_NM2, with no separator.
                                            SpdComm.SetCellValue_String(spd1_Main, gThisRow + .Dan, .Retu, FK02.gusrFK02_Tekiyou.TEKI_NM1 + FK02.gusrFK02_Tekiyou.TEKI_NM2, True)
                                        End With
                                    End With
                                End If
                                ' Without modifiers the editor is committed and focus moves on;
                                ' with Ctrl, Alt or Shift the key is forwarded instead.
                                If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                                    Call CellUpdateFromEditor(Nothing)

                                    SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, gNextRow, gNextCol)
                                    ' When no other editable cell is found, the search returns the
                                    ' current position and the method exits, leaving the key
                                    ' neither handled nor forwarded.
                                    If gNextRow = m_curRow AndAlso gNextCol = m_curCol Then
                                        Exit Sub
                                    Else
                                        'リターン消費を無効にする/
                                        e.Handled = True
                                        ' The editor is hidden before the active cell changes,
                                        ' then shown at the new cell.
                                        Call HideEditor(True)
                                        spd1_Main.SetActiveCell(gNextRow, gNextCol)
                                        Call ShowEditor(gNextRow, gNextCol, True, True)
                                    End If
                                End If
                            End If
                    End Select
                Case Keys.Delete, Keys.Back
                    Select Case CInt(txtEditorStr_Nm.Tag)
                        ' The empty case leaves Delete and Backspace on field 4 unhandled, so they
                        ' reach FncItiranKeyDown.
                        Case 4
                    End Select
                Case Keys.F
                    If e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' Ctrl+F needs a previous record, so it does nothing on the first one.
                        ' With DanSuu 2 and gThisRow 4, the value comes from row 2 plus the
                        ' field's Dan offset.
                        If gThisRow >= m_SpdInfo.DanSuu Then
                            Select Case CInt(txtEditorStr_Nm.Tag)
                                Case 4
                                    'ＣＴＲＬ＋Ｆキー押下
                                    e.Handled = True

                                    strTekiGet = SpdComm.GetCellValue_String(spd1_Main, gThisRow - m_SpdInfo.DanSuu + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu)

                                    With txtEditorStr_Nm
                                        .Text = strTekiGet
                                        .Modified = True
                                    End With
                                    Call CellUpdateFromEditor(Nothing)

                                    txtEditorStr_Nm.Modified = False
                                Case 5
                                    'ＣＴＲＬ＋Ｆキー押下
                                    e.Handled = True

                                    keyBikouGet = SpdComm.GetCellValue_String(spd1_Main, gThisRow - m_SpdInfo.DanSuu + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu)

                                    With txtEditorStr_Nm
                                        .Text = keyBikouGet
                                        .Modified = True
                                    End With
                                    Call CellUpdateFromEditor(Nothing)

                                    txtEditorStr_Nm.Modified = False
                                Case 20
                                    'ＣＴＲＬ＋Ｆキー押下
                                    e.Handled = True

                                    keyBikouGet2 = SpdComm.GetCellValue_String(spd1_Main, gThisRow - m_SpdInfo.DanSuu + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu)

                                    With txtEditorStr_Nm
                                        .Text = keyBikouGet2
                                        .Modified = True
                                    End With
                                    Call CellUpdateFromEditor(Nothing)

                                    txtEditorStr_Nm.Modified = False

                                Case 21
                                    'ＣＴＲＬ＋Ｆキー押下
                                    e.Handled = True

                                    ' For field 21 the source cell in the previous record is
                                    ' located through m_SpdInfo.Fld(C_HD_PANEL_HEIGHT).
                                    keyBikouGet2 = SpdComm.GetCellValue_String(spd1_Main, gThisRow - m_SpdInfo.DanSuu + m_SpdInfo.Fld(C_HD_PANEL_HEIGHT).Dan, m_SpdInfo.Fld(C_HD_PANEL_HEIGHT).Retu)

                                    With txtEditorStr_Nm
                                        .Text = keyBikouGet2
                                        .Modified = True
                                    End With
                                    Call CellUpdateFromEditor(Nothing)

                                    txtEditorStr_Nm.Modified = False

                            End Select
                        End If
                    End If
            End Select

            If e.Handled = False Then
                Call FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod().ReflectedType.ToString & vbCrLf &
                     sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Filters text typed into field 9 of the name editor. A change is kept only if the full
    ''' resulting text is exactly "P" or "K". Any other result, such as two characters or an emptied
    ''' field, is cancelled before it shows. Other fields are not filtered.
    ''' </summary>
    Private Sub txtEditorStr_Nm_TextChanging(ByVal sender As System.Object, ByVal e As GrapeCity.Win.Editors.TextChangingEventArgs) Handles txtEditorStr_Nm.TextChanging
        Dim strMsg As String = ""

        Try
            Select Case CInt(txtEditorStr_Nm.Tag)
                Case 9
                    Select Case CStr(e.Result)
                        Case "P", "K"
                        Case Else
                            '入力値キャンセル
                            e.Cancel = True
                    End Select
            End Select

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod().ReflectedType.ToString & vbCrLf &
                     sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
