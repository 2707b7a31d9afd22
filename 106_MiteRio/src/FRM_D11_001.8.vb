' Key and text handlers for two in-grid editors of a multi-row detail grid: the code editor (order
' number, product, warehouse and lot fields) and the name editor (names, spec, remarks and
' price-type fields). Each KeyDown handler first finds the detail's first grid row and whether the
' current cell is editable, then branches on the key and on the field id held in the editor's Tag.
' A chosen or looked-up value is written into the editor and pushed to the grid through
' CellUpdateFromEditor, and the matching m_MeisaiInput_* record keeps the full selection. Keys
' left unhandled go on to FncItiranKeyDown, and any exception becomes a message box shown from
' Finally.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D11_001

    Inherits FRM_COM01_001


#Region "変数定義"

#End Region

#Region "変数・定数定義"


#End Region

    ''' <summary>
    ''' Handles search, lookup and clear keys for the code editor. F3 opens the product master or a
    ''' lot stock box, F4/Space opens reference or search dialogs, Delete/Back clears order or lot
    ''' fields, and Enter resolves a typed product or warehouse code. strSaveText keeps the text as
    ''' it was on entry and is handed to the product search as its starting code.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        txtEditorStr_Cd.KeyDown

        Dim sMsg As String = ""
        Dim lngRowMin As Integer
        Dim nRtn As Integer
        Dim udtInitJoken As typHinKnskInitJoken = Nothing
        Dim strSaveText As String = txtEditorStr_Cd.Text
        Dim bCanInput As Boolean = False
        Dim udtSansyoInfo As FK03JyuMei.gtypFK03JyuMei = Nothing

        Try

            ' A detail spans DanSuu grid rows, so this rounds the current row down to the detail's
            ' first row; e.g. DanSuu 3 and m_curRow 7 give 7 - 1 = 6. Field cells are then
            ' addressed as first row + Fld.Dan, column Fld.Retu.
            lngRowMin = m_curRow - m_curRow Mod m_SpdInfo.DanSuu '明細先頭行
            With m_SpdInfo.Fld(txtEditorStr_Cd.Tag)
                ' Editability is read once for the field the editor is on; the lot and warehouse
                ' popups use it to decide whether their choice may be written back.
                bCanInput = GetCellState_Editable(spd1_Main, lngRowMin + .Dan, .Retu)
            End With

            Select Case e.KeyCode
                Case Keys.F3
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case fldId.HIN_CD
                            If txtEditorStr_Cd.Text.Trim <> "" Then

                                '商品マスタ起動
                                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) Then
                                    ' e.Handled is set only when the user may use the product
                                    ' master, so without that permission F3 falls through to
                                    ' FncItiranKeyDown.
                                    e.Handled = True
                                    KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                                End If
                            End If

                        Case fldId.LOT_NO
                            With m_SpdInfo.Fld(fldId.Hin_LOT_FL)
                                ' The lot popup opens only when the detail's lot flag cell holds
                                ' 1; otherwise F3 on this field is passed on unhandled.
                                If GetCellValue_Integer(spd1_Main, lngRowMin + .Dan, .Retu) = 1 Then
                                    Dim udtLotSel As FK13Lot.gtypFK13SelLot = Nothing
                                    e.Handled = True
                                    ' The box is shown even when the cell is not editable, but its
                                    ' selection is stored and written only when bCanInput is true
                                    ' and the box returns Ok. This call passes True, True, while
                                    ' the F4/Space path passes False, True.
                                    nRtn = ShowLotZaikoBox(lngRowMin, bCanInput, udtLotSel, True, True)
                                    If bCanInput AndAlso nRtn = Com01Def.Com01Err.Ok Then
                                        m_MeisaiInput_LotNo = udtLotSel
                                        With txtEditorStr_Cd
                                            ' The same sequence recurs throughout: set the text,
                                            ' raise Modified, push the cell with
                                            ' CellUpdateFromEditor, then lower Modified so the
                                            ' written text no longer counts as a pending edit.
                                            .Text = m_MeisaiInput_LotNo.LOT_NO
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor()
                                        txtEditorStr_Cd.Modified = False
                                    End If
                                End If
                            End With
                    End Select
                Case Keys.F4, Keys.Space
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case fldId.JYU_NO
                            e.Handled = True
                            ' Opens the order-line reference for the current customer and the
                            ' currency shown in cboTuka. The permission argument is true only when
                            ' the order display right allows both use and viewing.
                            nRtn = FK03JyuMei.ShowSansyo(Me, m_Toksk.CD, True,
                                                         FK03JyuMei.genmFK03JyuMei_SyukkaFlBit.Mi, FK03JyuMei.genmFK03JyuMei_KanseiOnlyBit.CheckOff,
                                                         cboTuka.SelectedItem.Text, udtSansyoInfo, FK01.FK01_Kengen_CanUse(m_nKyokaKbn_JyuDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuDsp), "", False, False,
                                                         txtJyuNo.Text, m_Target.JDATA_NO)
                            ' Runs after the reference closes, whatever it returned.
                            FK01.FK01_FncToTopGamen(Me.Handle, "")
                            If nRtn = Com01Def.Com01Err.Ok Then
                                nRtn = SearchJMeiSeq_In_SpdRows(udtSansyoInfo.JDATA_NO, udtSansyoInfo.JMEI_SEQ, lngRowMin)
                                ' The chosen order line is checked against the rows already in the
                                ' grid. Only a 15 or Com01Def.Com01Err.Ok result goes on to the re-read.
                                If nRtn = 15 Or nRtn = Com01Def.Com01Err.Ok Then
                                    ' The chosen line is re-read, and on success
                                    ' m_MeisaiInput_JLineNo holds the line data whose header order
                                    ' number goes into the cell.
                                    nRtn = Read_D07_JYU_BD_Misyukka(udtSansyoInfo.JDATA_NO, udtSansyoInfo.JMEI_SEQ, m_MeisaiInput_JLineNo, sMsg)
                                    If nRtn = Com01Def.Com01Err.Ok Then
                                        With txtEditorStr_Cd
                                            .Text = m_MeisaiInput_JLineNo.Hd_JYU_NO
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor()
                                        txtEditorStr_Cd.Modified = False
                                    Else
                                        ' On a failed re-read the held order-line record is reset
                                        ' so no stale selection stays behind. A result of 15
                                        ' replaces the returned message with a fixed text asking
                                        ' the user to search and pick again.
                                        m_MeisaiInput_JLineNo.Initialize()
                                        If nRtn = 15 Then
                                            sMsg = "選択した受注明細は、他端末もしくは自端末により割り込み更新されたため、出荷対象ではなくなりました。" & ControlChars.CrLf &
                                            "再度、受注明細検索画面で検索し、選択し直してください。"
                                        End If
                                        MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        ' Cleared after showing so that Finally does not show the
                                        ' same message a second time.
                                        sMsg = ""
                                    End If
                                Else
                                    ' The held order-line record is reset whenever the grid check
                                    ' rejects the chosen line.
                                    m_MeisaiInput_JLineNo.Initialize()
                                    If nRtn = Com01Def.Com01Err.Ok Then
                                        MessageBox.Show("選択された受注行Noは既に他の行で入力済みのため、指定できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    End If
                                End If
                            End If
                        Case fldId.HIN_CD
                            If Not txtEditorStr_Cd.ReadOnly Then

                                e.Handled = True
                                ' The search's initial filter depends on the
                                ' FK01.gunyKNSK_INIT_URI_HIN setting: the staff member's business
                                ' unit code, the customer code typed on the header, or neither
                                ' when the setting matches no case.
                                udtInitJoken.Initialize()
                                Select Case FK01.gunyKNSK_INIT_URI_HIN
                                    Case genmKnskInitUriHin.TanJigyou
                                        udtInitJoken.JigyouCd = m_Tanto.JIGYOU_CD
                                    Case genmKnskInitUriHin.Toksk
                                        udtInitJoken.TokskCd = txtTokskCd.Text
                                End Select

                                ' Space opens the single-product search, and its result replaces
                                ' the current cell only.
                                If e.KeyCode = Keys.Space Then
                                    FK02.gusrFK02_HinCdTop = strSaveText
                                    nRtn = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02siyokbn.SiyoOn, udtInitJoken.TokskCd, "", udtInitJoken.JigyouCd, 0, 0, 0,
                                                                "", 0, 0, 1, 3)
                                    If nRtn = Com01Def.Com01Err.Ok Then
                                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                        With txtEditorStr_Cd
                                            .Text = FK02.gusrFK02_Hin.HIN_CD
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor()
                                        txtEditorStr_Cd.Modified = False
                                    End If
                                ElseIf e.KeyCode = Keys.F4 Then
                                    FK02.gusrFK02_HinCdTop = strSaveText
                                    ' F4 opens the multi-select product search, which can fill
                                    ' several details at once.
                                    nRtn = FK02.FK02_SearchMulti_Hin(FK02siyokbn.SiyoOn, udtInitJoken.TokskCd, "", udtInitJoken.JigyouCd, 0, 0, 0, "",
                                                                0, 0, 1, 3)
                                    If nRtn = Com01Def.Com01Err.Ok Then
                                        ' Layout is suspended while rows are written and added.
                                        ' Finally resumes it again if an exception leaves it
                                        ' suspended.
                                        spd1.SuspendLayout()
                                        ' Selections are walked from last to first. Each is
                                        ' written to the current detail, and a row is added at
                                        ' lngRowMin after every item except index 0. With three
                                        ' items, items 2 and 1 each add a row and item 0 is
                                        ' written last, so three details are filled with two added
                                        ' rows.
                                        For i As Integer = FK02.gusrFK02Multi_Hin.Count - 1 To 0 Step -1
                                            m_MeisaiInput_Hin = FK02.gusrFK02Multi_Hin(i)
                                            With txtEditorStr_Cd
                                                .Text = m_MeisaiInput_Hin.HIN_CD
                                                .Modified = True
                                            End With
                                            CellUpdateFromEditor()
                                            If i <> 0 Then
                                                SpdAddNewRow(lngRowMin)
                                            End If
                                        Next
                                        spd1.ResumeLayout()
                                        ' Details are renumbered only after layout resumes, once
                                        ' all rows are in place.
                                        SpdReNumber()
                                        txtEditorStr_Cd.Modified = False
                                    End If
                                End If
                            End If
                        Case fldId.SOUKO_CD
                            With m_SpdInfo.Fld(fldId.Hin_LOT_FL)
                                ' With the lot flag at 1, both F4 and Space open the warehouse
                                ' search filtered by the staff member's business unit. The ElseIf
                                ' below is therefore reached only for non-lot details.
                                If GetCellValue_Integer(spd1_Main, lngRowMin + .Dan, .Retu) = 1 Then
                                    '仮工程分において、ロット管理がTrueならポップアップから倉庫を入力させる（倉庫を一意にする為）
                                    If Not txtEditorStr_Cd.ReadOnly Then
                                        e.Handled = True

                                        nRtn = FK02.FK02_Search_Souko(txtEditorStr_Cd.Text, True, FK02siyokbn.SiyoOn, m_Tanto.JIGYOU_CD, -1)

                                        If nRtn = Com01Def.Com01Err.Ok Then
                                            With m_MeisaiInput_Souko
                                                .Initialize()
                                                ' The stored record keeps trimmed values, while the
                                                ' editor text below gets the code as the search
                                                ' returned it.
                                                .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                                .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                                .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                                            End With
                                            With txtEditorStr_Cd
                                                .Text = FK02.gusrFK02_Souko.SOUKO_CD
                                                .Modified = True
                                            End With
                                            CellUpdateFromEditor()
                                            txtEditorStr_Cd.Modified = False
                                        End If
                                    End If
                                ElseIf e.KeyCode = Keys.F4 Then
                                    Dim udtSelData As FK13.gtypFK13SelData = Nothing
                                    e.Handled = True
                                    ' For a non-lot detail F4 opens the stock box instead, and its
                                    ' selection becomes the whole warehouse record. Space on a
                                    ' non-lot detail uses the plain warehouse search in the Else
                                    ' branch.
                                    nRtn = ShowZaikoBox(lngRowMin, bCanInput, udtSelData)
                                    If bCanInput AndAlso nRtn = Com01Def.Com01Err.Ok Then
                                        m_MeisaiInput_Souko = udtSelData
                                        With txtEditorStr_Cd
                                            .Text = m_MeisaiInput_Souko.SOUKO_CD
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor()
                                        txtEditorStr_Cd.Modified = False
                                    End If
                                Else
                                    If Not txtEditorStr_Cd.ReadOnly Then
                                        e.Handled = True
                                        nRtn = FK02.FK02_Search_Souko(txtEditorStr_Cd.Text, True, FK02siyokbn.SiyoOn, m_Tanto.JIGYOU_CD, -1)
                                        If nRtn = Com01Def.Com01Err.Ok Then
                                            With m_MeisaiInput_Souko
                                                .Initialize()
                                                .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                                .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                                .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                                            End With
                                            With txtEditorStr_Cd
                                                .Text = FK02.gusrFK02_Souko.SOUKO_CD
                                                .Modified = True
                                            End With
                                            CellUpdateFromEditor()
                                            'この処理が離れたときに呼ばれる事によって色が変わるのを防ぐ
                                            txtEditorStr_Cd.Modified = False
                                        End If
                                    End If
                                End If
                            End With
                        Case fldId.LOT_NO
                            With m_SpdInfo.Fld(fldId.Hin_LOT_FL)
                                ' For lot-managed details F4/Space opens the lot stock box, with
                                ' its first option False where F3 passes True. Non-lot details
                                ' leave the key unhandled.
                                If GetCellValue_Integer(spd1_Main, lngRowMin + .Dan, .Retu) = 1 Then
                                    '仮工程分において、ロット管理がTrueならポップアップからロット№を入力させる
                                    Dim udtLotSel As FK13Lot.gtypFK13SelLot = Nothing
                                    e.Handled = True
                                    nRtn = ShowLotZaikoBox(lngRowMin, bCanInput, udtLotSel, False, True)
                                    If bCanInput AndAlso nRtn = Com01Def.Com01Err.Ok Then
                                        m_MeisaiInput_LotNo = udtLotSel
                                        With txtEditorStr_Cd
                                            .Text = m_MeisaiInput_LotNo.LOT_NO
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor()
                                        txtEditorStr_Cd.Modified = False
                                    End If
                                End If
                            End With


                    End Select

                Case Keys.Delete, Keys.Back
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case fldId.JYU_NO
                            ' An empty order number is not handled here, so Delete/Back on it
                            ' reaches FncItiranKeyDown.
                            If txtEditorStr_Cd.Text <> "" Then
                                e.Handled = True
                                m_MeisaiInput_JLineNo.Initialize()
                                With txtEditorStr_Cd
                                    .Text = ""
                                    .Modified = True
                                End With
                                CellUpdateFromEditor()
                                txtEditorStr_Cd.Modified = False
                            End If
                        Case fldId.LOT_NO
                            ' The lot field is always handled, even when already empty. An
                            ' editable cell is cleared and the held lot record is reset with it.
                            e.Handled = True
                            ' A read-only lot cell swallows the key without changing anything.
                            If bCanInput Then
                                m_MeisaiInput_LotNo.Initialize()
                                With txtEditorStr_Cd
                                    .Text = ""
                                    .Modified = True
                                End With
                                CellUpdateFromEditor()
                                txtEditorStr_Cd.Modified = False
                            End If
                    End Select
                Case Keys.Enter
                    ' Enter does nothing special in a read-only editor and goes straight to
                    ' FncItiranKeyDown.
                    If Not txtEditorStr_Cd.ReadOnly Then
                        Select Case CInt(txtEditorStr_Cd.Tag)
                            Case fldId.HIN_CD
                                ' A changed, non-empty code is first looked up directly with no
                                ' filter. On failure the text and the held product record are
                                ' cleared, so the empty-text block below then opens the search
                                ' dialog at once.
                                If txtEditorStr_Cd.Modified AndAlso Not txtEditorStr_Cd.Text = "" Then
                                    '商品コード検索
                                    nRtn = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, False, FK02siyokbn.SiyoOn, "", "", "", 0, 0, 0,
                                                                "", 0, 0, 0, 0)
                                    If nRtn = Com01Def.Com01Err.Ok Then
                                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                        With txtEditorStr_Cd
                                            .Text = FK02.gusrFK02_Hin.HIN_CD
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor()
                                        txtEditorStr_Cd.Modified = False
                                    Else
                                        txtEditorStr_Cd.Text = ""
                                        m_MeisaiInput_Hin.Initialize()
                                    End If
                                End If
                                ' Enter on an empty product code, from the start or after a failed
                                ' lookup, opens the filtered single-product search just as Space
                                ' does.
                                If txtEditorStr_Cd.Text = "" Then
                                    e.Handled = True
                                    udtInitJoken.Initialize()
                                    Select Case FK01.gunyKNSK_INIT_URI_HIN
                                        Case genmKnskInitUriHin.TanJigyou
                                            udtInitJoken.JigyouCd = m_Tanto.JIGYOU_CD
                                        Case genmKnskInitUriHin.Toksk
                                            udtInitJoken.TokskCd = txtTokskCd.Text
                                    End Select
                                    FK02.gusrFK02_HinCdTop = strSaveText
                                    nRtn = FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, True, FK02siyokbn.SiyoOn, udtInitJoken.TokskCd, "", udtInitJoken.JigyouCd, 0, 0, 0,
                                                                "", 0, 0, 1, 3)
                                    If nRtn = Com01Def.Com01Err.Ok Then
                                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                        With txtEditorStr_Cd
                                            .Text = FK02.gusrFK02_Hin.HIN_CD
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor()
                                        txtEditorStr_Cd.Modified = False
                                    End If
                                End If

                            Case fldId.SOUKO_CD
                                '倉庫コード検索
                                If txtEditorStr_Cd.Modified AndAlso Not txtEditorStr_Cd.Text = "" Then
                                    ' A failed lookup leaves the typed text and the held warehouse
                                    ' record as they were. Enter on an unchanged or empty
                                    ' warehouse code does no lookup at all.
                                    nRtn = FK02.FK02_Search_Souko(txtEditorStr_Cd.Text.Trim, False, FK02siyokbn.SiyoOn, "", -1)
                                    If nRtn = Com01Def.Com01Err.Ok Then
                                        With m_MeisaiInput_Souko
                                            .Initialize()
                                            .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                            .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                            .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                                        End With
                                        With txtEditorStr_Cd
                                            .Text = FK02.gusrFK02_Souko.SOUKO_CD
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor()
                                        txtEditorStr_Cd.Modified = False
                                    End If
                                End If
                        End Select
                    End If
            End Select

            ' Every key that no branch marked handled, including Enter after a lookup, goes on to
            ' the shared grid key handling.
            If Not e.Handled Then
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 is this handler, so the message names its class and method under the
            ' exception text.
            Dim sf As StackFrame = st.GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                ' Always attempted, even when layout was never suspended, and any error from it is
                ' ignored so the message below is still shown.
                spd1.ResumeLayout()
            Catch ex As Exception

            End Try
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The IME full-width space never arrives as Keys.Space in KeyDown, so it is swallowed here and
    ''' replayed as a Space KeyDown. It then opens the same searches as a half-width space.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEditorStr_Cd.KeyPress
        If e.KeyChar = "　" Then
            e.Handled = True
            Dim keyE As New KeyEventArgs(Keys.Space)
            Call txtEditorStr_Cd_KeyDown(sender, keyE)
        End If
    End Sub

    ''' <summary>
    ''' Handles the name editor: F4 on the first product name fetches a summary text, and Ctrl+F
    ''' copies the same field from the detail above. Other keys go to FncItiranKeyDown.
    ''' </summary>
    Private Sub txtEditorStr_Nm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        txtEditorStr_Nm.KeyDown

        Dim sMsg As String = ""
        Dim lngRowMin As Integer
        Dim bCanInput As Boolean
        Dim lngRow As Integer, lngCol As Integer
        Dim strSaveText1 As String = ""
        Dim strSaveText2 As String = ""
        Dim strSaveTextHbn As String = ""

        Try
            lngRowMin = m_curRow - m_curRow Mod m_SpdInfo.DanSuu '明細先頭行
            With m_SpdInfo.Fld(txtEditorStr_Nm.Tag)
                bCanInput = GetCellState_Editable(spd1_Main, lngRowMin + .Dan, .Retu)
            End With

            Select Case e.KeyCode

                Case Keys.F4
                    Select Case CInt(txtEditorStr_Nm.Tag)
                        Case fldId.HIN_NM1
                            '摘要から検索
                            If GetCellValue_String(spd1_Main, lngRowMin + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu) = "590" Then

                                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) = Com01Def.Com01Err.Ok Then
                                    '摘要項目入力時の処理
                                    If txtTekiCd.Text <> gusrFK02_Tekiyou.TEKI_CD Then
                                        ' Choosing a summary whose code differs from the header's
                                        ' txtTekiCd enables the update button.
                                        Call ChangeKosinBtnStateToCanUse()
                                    End If

                                    With gusrFK02_Tekiyou
                                        ' Both summary name parts are joined into the product name
                                        ' cell, and the editor is then refreshed from that cell.
                                        Call SetCellValue_String(spd1_Main, lngRowMin + m_SpdInfo.Fld(fldId.HIN_NM1).Dan, m_SpdInfo.Fld(fldId.HIN_NM1).Retu, .TEKI_NM1 & .TEKI_NM2, True)

                                        EditorUpdateFromCell()
                                    End With

                                End If

                                ' Without modifier keys the editor is committed and focus moves to
                                ' the next editable cell, whether or not a summary was chosen.
                                If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                                    CellUpdateFromEditor()
                                    SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, lngRow, lngCol)
                                    If (lngRow = m_curRow AndAlso lngCol = m_curCol) Then 'キー移動する箇所がない場合抜ける
                                        ' With no other editable cell to move to, the handler ends
                                        ' here: e.Handled stays false, but FncItiranKeyDown is
                                        ' skipped, and Finally still runs.
                                        Exit Sub
                                    Else
                                        e.Handled = True
                                        HideEditor(True)
                                        spd1_Main.SetActiveCell(lngRow, lngCol)
                                        ShowEditor(lngRow, lngCol, True, True)
                                    End If
                                End If
                            End If
                    End Select

                Case Keys.Delete, Keys.Back
                    ' This Select has no cases, so Delete/Back always reaches FncItiranKeyDown.
                    Select Case CInt(txtEditorStr_Nm.Tag)
                    End Select

                Case Keys.F
                    '名称
                    If e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' Only from the second detail onward, since the source is the previous
                        ' detail at lngRowMin - DanSuu. For example, DanSuu 2 and lngRowMin 4 read
                        ' the field from row 2 plus its Dan offset.
                        If lngRowMin >= m_SpdInfo.DanSuu Then
                            Select Case CInt(txtEditorStr_Nm.Tag)
                                ' Each case copies the same field from the previous detail. The
                                ' copy is pushed to the grid even when that text is empty.
                                Case fldId.HIN_NM1  '品名1には名称をコピー
                                    e.Handled = True
                                    strSaveText1 = GetCellValue_String(spd1_Main, lngRowMin - m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.HIN_NM1).Dan, m_SpdInfo.Fld(fldId.HIN_NM1).Retu)
                                    With txtEditorStr_Nm
                                        .Text = strSaveText1
                                        .Modified = True
                                    End With
                                    CellUpdateFromEditor()
                                    txtEditorStr_Nm.Modified = False

                                Case fldId.KIKAKU '規格には名称２をコピー
                                    e.Handled = True
                                    strSaveText2 = GetCellValue_String(spd1_Main, lngRowMin - m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.KIKAKU).Dan, m_SpdInfo.Fld(fldId.KIKAKU).Retu)
                                    With txtEditorStr_Nm
                                        .Text = strSaveText2
                                        .Modified = True
                                    End With
                                    CellUpdateFromEditor()
                                    txtEditorStr_Nm.Modified = False

                                Case fldId.BIKOU
                                    e.Handled = True
                                    strSaveTextHbn = GetCellValue_String(spd1_Main, lngRowMin - m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.BIKOU).Dan, m_SpdInfo.Fld(fldId.BIKOU).Retu)
                                    With txtEditorStr_Nm
                                        .Text = strSaveTextHbn
                                        .Modified = True
                                    End With
                                    CellUpdateFromEditor()
                                    txtEditorStr_Nm.Modified = False

                                Case fldId.BIKOU2
                                    e.Handled = True
                                    strSaveTextHbn = GetCellValue_String(spd1_Main, lngRowMin - m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.BIKOU2).Dan, m_SpdInfo.Fld(fldId.BIKOU2).Retu)
                                    With txtEditorStr_Nm
                                        .Text = strSaveTextHbn
                                        .Modified = True
                                    End With
                                    CellUpdateFromEditor()
                                    txtEditorStr_Nm.Modified = False
                            End Select
                        End If

                    End If
            End Select

            If Not e.Handled Then
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Limits the two price-type fields to a single allowed letter. e.Result is the full text after
    ''' the change, so any other text is cancelled, including an empty result. Typing "C" into the
    ''' cost price type is rejected, while the unit price type accepts it.
    ''' </summary>
    Private Sub txtEditorStr_Nm_TextChanging(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.TextChangingEventArgs) Handles txtEditorStr_Nm.TextChanging
        Dim sMsg As String = ""

        Try
            Select Case CInt(txtEditorStr_Nm.Tag)
                Case fldId.G_TANKA_FL '原単価区分
                    Select Case e.Result
                        Case "P", "K"
                        Case Else
                            e.Cancel = True
                    End Select
                Case fldId.TANKA_FL '単価区分
                    Select Case e.Result
                        Case "P", "C", "K"
                        Case Else
                            e.Cancel = True
                    End Select

            End Select


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 is this handler, so the message reports this class and method.
            sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
