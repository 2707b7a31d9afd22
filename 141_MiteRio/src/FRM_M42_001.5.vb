' Manages in-place editing of the spdMaster grid by overlaying one shared editor control on the
' active cell, committing its value back to the cell, and setting each row's lock state and
' colour. SetEditor picks the editor for the cell at m_curRow and m_curCol and stores it in
' m_curEditor. HideEditor then calls CellUpdateFromEditor, which copies the editor's value into
' the sheet, marks the row as changed and updates dependent cells, before the editor is hidden and
' m_curEditor is cleared. The three fields tie the calls together, so SetEditor must run for a
' cell before its value can be committed. SetLineBackColor greys and locks a whole row, or hands
' the row to SetSpdCellLock, depending on column 1.
Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001


    ''' <summary>
    ''' Chooses the editor for the current cell and leaves it in m_curEditor. Only a few editors are
    ''' shared across many columns, so each case first reconfigures the shared control. Text columns
    ''' reuse txtItiranStr and copy MaxLength, ImeMode and Format from the matching detail-area
    ''' control, so grid entry follows the same limits as that field. Master-code columns reuse
    ''' txtItiranMstCd and retarget it through orgTargetMaster.
    ''' </summary>
    Private Sub SetEditor()

        Dim bEditable As Boolean

        bEditable = SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol)

        ' A locked cell gets no editor, so a later HideEditor or CellUpdateFromEditor returns at
        ' once without touching the sheet.
        If bEditable = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol

            Case 2          'コード
                ' The code column gets an editor only while column 105 is blank. Otherwise
                ' m_curEditor is Nothing, so the grid never commits a new code for that row even
                ' if the cell itself is editable.
                If spdMaster.ActiveSheet.Cells(m_curRow, 105).Text = "" Then
                    m_curEditor = txtItiranCd

                Else
                    m_curEditor = Nothing

                End If
            Case 3          '仕入先名１
                txtItiranStr.MaxLength = txtNm1.MaxLength
                txtItiranStr.ImeMode = txtNm1.ImeMode
                txtItiranStr.Format = txtNm1.Format
                m_curEditor = txtItiranStr
                ' The reading box is cleared and bound to the name editor so IME readings typed
                ' here collect in txtItiranKm. For column 3, CellUpdateFromEditor appends that
                ' text to column 7.
                txtItiranKm.Text = ""
                ImeComp.SetReadingStringOutput(txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm, CType(0, GrapeCity.Win.Editors.ReadingStringOutputMode)))
            Case 4          '仕入先名２
                txtItiranStr.MaxLength = txtNm2.MaxLength
                txtItiranStr.ImeMode = txtNm2.ImeMode
                txtItiranStr.Format = txtNm2.Format
                m_curEditor = txtItiranStr
                txtItiranKm.Text = ""
                ImeComp.SetReadingStringOutput(txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm, CType(0, GrapeCity.Win.Editors.ReadingStringOutputMode)))
            Case 5          '敬称
                m_curEditor = cboItiranKeisyoNm
            Case 6          '略称
                txtItiranStr.MaxLength = txtRm.MaxLength
                txtItiranStr.ImeMode = txtRm.ImeMode
                txtItiranStr.Format = txtRm.Format
                m_curEditor = txtItiranStr
            Case 7          'カナ
                txtItiranStr.MaxLength = txtKm.MaxLength
                txtItiranStr.ImeMode = txtKm.ImeMode
                txtItiranStr.Format = txtKm.Format
                m_curEditor = txtItiranStr
            Case 9
                ' The shared combo list is rebuilt for this row and column before it is shown. On
                ' commit, the selected item's Tag goes into the column to the left, here column 8.
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo

            Case 10         '通貨
                ' m_SeqSansyoGamen is set on every retarget because the box is shared. Column 78
                ' is the only case that sets it True, so each other case must reset it.
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tuka
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = txtItiranMstCd

            Case 12         '郵便番号
                txtItiranStr.MaxLength = txtPostNo.MaxLength
                txtItiranStr.ImeMode = txtPostNo.ImeMode
                txtItiranStr.Format = txtPostNo.Format
                m_curEditor = txtItiranStr
            Case 13         '住所１
                txtItiranStr.MaxLength = txtAdr1.MaxLength
                txtItiranStr.ImeMode = txtAdr1.ImeMode
                txtItiranStr.Format = txtAdr1.Format
                m_curEditor = txtItiranStr
            Case 14         '住所２
                txtItiranStr.MaxLength = txtAdr2.MaxLength
                txtItiranStr.ImeMode = txtAdr2.ImeMode
                txtItiranStr.Format = txtAdr2.Format
                m_curEditor = txtItiranStr
            Case 15         '住所３
                txtItiranStr.MaxLength = txtAdr3.MaxLength
                txtItiranStr.ImeMode = txtAdr3.ImeMode
                txtItiranStr.Format = txtAdr3.Format
                m_curEditor = txtItiranStr
            Case 16         '住所４
                txtItiranStr.MaxLength = txtAdr4.MaxLength
                txtItiranStr.ImeMode = txtAdr4.ImeMode
                txtItiranStr.Format = txtAdr4.Format
                m_curEditor = txtItiranStr
            Case 17         '電話番号
                txtItiranStr.MaxLength = txtTelno.MaxLength
                txtItiranStr.ImeMode = txtTelno.ImeMode
                txtItiranStr.Format = txtTelno.Format
                m_curEditor = txtItiranStr
            Case 18         'FAX
                txtItiranStr.MaxLength = txtFaxno.MaxLength
                txtItiranStr.ImeMode = txtFaxno.ImeMode
                txtItiranStr.Format = txtFaxno.Format
                m_curEditor = txtItiranStr
            Case 19         'E-MAILアドレス
                txtItiranStr.MaxLength = txtMail.MaxLength
                txtItiranStr.ImeMode = txtMail.ImeMode
                txtItiranStr.Format = txtMail.Format
                m_curEditor = txtItiranStr
            Case 20         'URL
                txtItiranStr.MaxLength = txtUrl.MaxLength
                txtItiranStr.ImeMode = txtUrl.ImeMode
                txtItiranStr.Format = txtUrl.Format
                m_curEditor = txtItiranStr
            Case 21         '備考
                txtItiranStr.MaxLength = txtBikou.MaxLength
                txtItiranStr.ImeMode = txtBikou.ImeMode
                txtItiranStr.Format = txtBikou.Format
                m_curEditor = txtItiranStr
            Case 22         '備考２
                txtItiranStr.MaxLength = txtBikou2.MaxLength
                txtItiranStr.ImeMode = txtBikou2.ImeMode
                txtItiranStr.Format = txtBikou2.Format
                m_curEditor = txtItiranStr
            Case 23         '備考３
                txtItiranStr.MaxLength = txtBikou3.MaxLength
                txtItiranStr.ImeMode = txtBikou3.ImeMode
                txtItiranStr.Format = txtBikou3.Format
                m_curEditor = txtItiranStr

            ' All five classification columns share the limits of txtSirskKbn1.
            Case 24,
                 25,
                 26,
                 27,
                 28         '仕入先区分１～５

                txtItiranStr.MaxLength = txtSirskKbn1.MaxLength
                txtItiranStr.ImeMode = txtSirskKbn1.ImeMode
                txtItiranStr.Format = txtSirskKbn1.Format
                m_curEditor = txtItiranStr


            Case 30
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo

            Case 31         '分類１
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr1
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = txtItiranMstCd
            Case 33         '分類２
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr2
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = txtItiranMstCd
            Case 35         '分類３
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr3
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = txtItiranMstCd
            Case 37         '分類４
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr4
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = txtItiranMstCd
            Case 39         '分類５
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr5
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = txtItiranMstCd
            Case 41         '担当者
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = txtItiranMstCd
            Case 45         '地区
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = txtItiranMstCd
            Case 49         '支払先
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = txtItiranMstCd
            Case 51
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 44,
                 64,
                 66,
                 68,
                 70,
                 74,
                 95,
                 100,
                 103
                ' These combo columns all follow the Tag-to-left-column rule on commit. For
                ' example, column 74 stores its Tag in column 73, and column 100 stores its Tag in
                ' column 99.
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 71         '掛率
                ' The numeric editor takes its integer digits, decimal digits, maximum and minimum
                ' from txtTkaKakeRate, so the grid accepts the same range as the detail field.
                txtItiranNum.SetInputFields(txtTkaKakeRate.orgInputIntKeta _
                                            , txtTkaKakeRate.orgInputDecKeta _
                                            , "")
                txtItiranNum.orgMaxValue = txtTkaKakeRate.orgMaxValue
                txtItiranNum.orgMinValue = txtTkaKakeRate.orgMinValue
                m_curEditor = txtItiranNum

            Case 72         '御担当
                txtItiranStr.MaxLength = txtGotantou.MaxLength
                txtItiranStr.ImeMode = txtGotantou.ImeMode
                txtItiranStr.Format = txtGotantou.Format
                m_curEditor = txtItiranStr

            Case 75         '手形サイト
                txtItiranNum.SetInputFields(txtTegataSite.orgInputIntKeta _
                                            , txtTegataSite.orgInputDecKeta _
                                            , "")
                txtItiranNum.orgMaxValue = txtTegataSite.orgMaxValue
                txtItiranNum.orgMinValue = txtTegataSite.orgMinValue

                m_curEditor = txtItiranNum
            Case 76         '口座
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza
                txtItiranMstCd.m_SeqSansyoGamen = False
                m_curEditor = txtItiranMstCd
            Case 78         '得意先
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                ' Column 78 is the only master lookup that sets m_SeqSansyoGamen to True.
                txtItiranMstCd.m_SeqSansyoGamen = True
                m_curEditor = txtItiranMstCd

            Case 80         '弥生補助
                ' Columns 80 to 82 each have their own editor, so no limits are copied.
                m_curEditor = txtItiranYayoiHjo
            Case 81         '奉行取引先
                m_curEditor = txtItiranBugyoTorisk
            Case 82         '大臣補助
                m_curEditor = txtItiranDaijinHjo
            Case 48,
                 84,
                 86,
                 98
                ' Column 48 stores its selection in column 47, which the commit cascade for
                ' columns 2 and 48 then tests.
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo


            Case 87         'FB銀行コード
                txtItiranStr.MaxLength = txtFbBankCd.MaxLength
                txtItiranStr.ImeMode = txtFbBankCd.ImeMode
                txtItiranStr.Format = txtFbBankCd.Format
                m_curEditor = txtItiranStr

            Case 88         'FB銀行名漢字
                txtItiranStr.MaxLength = txtFbBankNm.MaxLength
                txtItiranStr.ImeMode = txtFbBankNm.ImeMode
                txtItiranStr.Format = txtFbBankNm.Format
                m_curEditor = txtItiranStr

            Case 89         'FB銀行名カナ
                txtItiranStr.MaxLength = txtFbBankKn.MaxLength
                txtItiranStr.ImeMode = txtFbBankKn.ImeMode
                txtItiranStr.Format = txtFbBankKn.Format
                m_curEditor = txtItiranStr

            Case 90         'FB支店コード
                txtItiranStr.MaxLength = txtFbSitenCd.MaxLength
                txtItiranStr.ImeMode = txtFbSitenCd.ImeMode
                txtItiranStr.Format = txtFbSitenCd.Format
                m_curEditor = txtItiranStr

            Case 91         'FB支店名漢字
                txtItiranStr.MaxLength = txtFbSitenNm.MaxLength
                txtItiranStr.ImeMode = txtFbSitenNm.ImeMode
                txtItiranStr.Format = txtFbSitenNm.Format
                m_curEditor = txtItiranStr

            Case 92         'FB支店名カナ
                txtItiranStr.MaxLength = txtFbSitenKn.MaxLength
                txtItiranStr.ImeMode = txtFbSitenKn.ImeMode
                txtItiranStr.Format = txtFbSitenKn.Format
                m_curEditor = txtItiranStr

            Case 93         'FB口座番号
                txtItiranStr.MaxLength = txtFbKozaNo.MaxLength
                txtItiranStr.ImeMode = txtFbKozaNo.ImeMode
                txtItiranStr.Format = txtFbKozaNo.Format
                m_curEditor = txtItiranStr


            Case 96         'FB口座名義カナ
                txtItiranStr.MaxLength = txtFbKozaKn.MaxLength
                txtItiranStr.ImeMode = txtFbKozaKn.ImeMode
                txtItiranStr.Format = txtFbKozaKn.Format
                m_curEditor = txtItiranStr

            Case 101        'FB手数料
                txtItiranNum.SetInputFields(txtFbTesuryo.orgInputIntKeta _
                                            , txtFbTesuryo.orgInputDecKeta _
                                            , "")
                txtItiranNum.orgMaxValue = txtFbTesuryo.orgMaxValue
                txtItiranNum.orgMinValue = txtFbTesuryo.orgMinValue

                m_curEditor = txtItiranNum

            Case Else
                ' Any column not listed gets no editor, even if the cell is editable.
                m_curEditor = Nothing

        End Select

    End Sub
    ''' <summary>
    ''' Commits the editor's value before hiding it, so hiding never loses a typed value. Focus goes
    ''' to the grid before Hide, and PI_SpdFocus only controls a second assignment afterwards. If an
    ''' exception occurs before m_curEditor is cleared, the editor stays registered and the message
    ''' is shown in Finally.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim rmsg As String = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub

            CellUpdateFromEditor()

            ActiveControl = spdMaster
            m_curEditor.Hide()
            If PI_SpdFocus Then ActiveControl = spdMaster
            m_curEditor = Nothing
        Catch ex As Exception
            ' A new StackTrace's frame 0 is the method building the message, so the dialog names
            ' this method rather than the method that threw.
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            rmsg = ex.Message & vbNewLine & vbNewLine
            rmsg += stFrame.GetMethod().ReflectedType.ToString & vbNewLine
            rmsg += stFrame.GetMethod().Name
        Finally
            If rmsg <> "" Then MessageBox.Show(rmsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the editor's value into the current cell when it differs. On a change it marks the
    ''' row, applies column-specific updates to related cells, appends a row when needed and
    ''' switches the form mode. Errors from here or from the helpers it calls end up in rmsg and are
    ''' shown once in Finally.
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        Dim rmsg As String = ""
        Dim bChanged As Boolean = False
        Try
            If m_curEditor Is Nothing Then Exit Sub

            ' Setting ActiveControl raises the focus events, so moving focus to txtPostNo and back
            ' means the editor's focus handling has run before its text is read.
            ActiveControl = txtPostNo
            ActiveControl = m_curEditor

            With spdMaster.ActiveSheet
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                    Dim cboDoc As GrapeCity.Win.Editors.GcComboBox
                    cboDoc = CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox)
                    ' Column 51 is never written back here. Its text is rebuilt by
                    ' CreateSimeTypeString when column 49 changes.
                    If (m_curCol <> 51) Then
                        ' The title column stores only the trimmed text, with no code column
                        ' beside it.
                        If (m_curCol = 5) Then      '敬称
                            If .Cells(m_curRow, m_curCol).Text <> Trim(cboDoc.Text) Then
                                bChanged = True
                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            End If
                        Else
                            ' A change is detected by comparing the selected item's Tag with the
                            ' code held one column left. Both the display text and the Tag are
                            ' then written. Picking an item in column 9 writes its Tag into column
                            ' 8.
                            If .Cells(m_curRow, m_curCol - 1).Text <> CType(cboDoc.SelectedItem.Tag, String) Then
                                bChanged = True
                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_curCol - 1).Text = CType(cboDoc.SelectedItem.Tag, String)
                            End If
                        End If
                    End If
                Else
                    If m_curEditor.Name = "txtItiranMstCd" Then
                        ' CdCheck is skipped when a column 49 entry on a row with blank column 105
                        ' equals that row's own column 2 code. In that case no name is looked up.
                        If Not ((m_curCol = 49) And
                                (.Cells(m_curRow, 105).Text = "") And
                                (.Cells(m_curRow, 2).Text = m_curEditor.Text)) Then
                            txtItiranMstCd.CdCheck()
                            ' The looked-up name goes into the next column: m_Nm1 for column 76,
                            ' and m_Rm for the others. For example, a column 41 entry puts m_Rm
                            ' into column 42. Column 49 gets no name.
                            If (m_curCol <> 49) Then
                                If m_curCol = 76 Then           '口座：名称１
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Nm1
                                Else
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Rm
                                End If
                            End If
                        End If
                    End If
                    ' Comparison is on trimmed text, so a difference only in leading or trailing
                    ' spaces is not a change. txtItiranYayoiHjo is the only editor whose text is
                    ' stored untrimmed.
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then      'If row value is changed
                        bChanged = True
                        If m_curEditor Is txtItiranYayoiHjo Then
                            .Cells(m_curRow, m_curCol).Text = m_curEditor.Text
                        Else
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If

                    End If
                End If
                If bChanged Then
                    ' m_chgCol flags the row as changed, and the header colour shows it.
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    Select Case m_curCol
                        Case 2          'コード
                            ' When column 47 is 1, the new code is copied into column 49 as well.
                            If CInt(.Cells(m_curRow, 47).Value) = 1 Then
                                .Cells(m_curRow, 49).Text = m_curEditor.Text
                            End If
                        Case 3          '仕入先名１
                            ' The short name is filled from name 1 only while it is empty, so an
                            ' existing short name is kept. The IME reading is appended to column
                            ' 7, so if column 7 holds "AB" and the new reading is "CD", it becomes
                            ' "ABCD".
                            If (Trim(m_curEditor.Text) <> "") And (Trim(.Cells(m_curRow, m_rmCol).Text) = "") Then
                                txtRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtRm.Text
                            End If
                            txtItiranKm.Text = .Cells(m_curRow, 7).Text & txtItiranKm.Text
                            .Cells(m_curRow, 7).Text = txtItiranKm.Text

                            If .Cells(m_curRow, 105).Text = "" Then   '新規の場合
                                txtYayoiHjo.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, 80).Text = txtYayoiHjo.Text
                            End If

                        Case 48
                            ' Re-locks the row for the new column 47 value. A negative result
                            ' stops here, skipping the row append and mode change, and rmsg is
                            ' shown in Finally.
                            If SetSpdCellLock_ByLine(m_curRow, m_curRow, rmsg) < 0 Then Exit Sub
                            ' Column 47 set to 0 clears the dependent cells in columns 49, 78, 79,
                            ' 87 to 93 and 96, and sets column 101 to 0. Otherwise the row's own
                            ' code in column 2 becomes its column 49 value.
                            If CInt(.Cells(m_curRow, 47).Value) = 0 Then
                                spdMaster.ActiveSheet.Cells(m_curRow, 49).Text = ""            '支払先
                                spdMaster.ActiveSheet.Cells(m_curRow, 78).Text = ""            '得意先
                                spdMaster.ActiveSheet.Cells(m_curRow, 79).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 87).Text = ""            'FB銀行コード
                                spdMaster.ActiveSheet.Cells(m_curRow, 88).Text = ""            'FB銀行名漢字
                                spdMaster.ActiveSheet.Cells(m_curRow, 89).Text = ""            'FB銀行名カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, 90).Text = ""            'FB支店コード
                                spdMaster.ActiveSheet.Cells(m_curRow, 91).Text = ""            'FB支店名漢字
                                spdMaster.ActiveSheet.Cells(m_curRow, 92).Text = ""            'FB支店名カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, 93).Text = ""            'FB口座番号
                                spdMaster.ActiveSheet.Cells(m_curRow, 96).Text = ""            'FB口座名義カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, 101).Value = 0           'FB手数料
                            Else
                                spdMaster.ActiveSheet.Cells(m_curRow, 49).Text = spdMaster.ActiveSheet.Cells(m_curRow, 2).Text
                            End If

                        Case 49         '支払先
                            ' Clearing column 49 changes nothing else. A value triggers
                            ' ReadOyaIzonKoumoku, a rebuild of column 51, and locking of column 10
                            ' when column 8 is 0.
                            If .Cells(m_curRow, 49).Text <> "" Then
                                If ReadOyaIzonKoumoku(.Cells(m_curRow, 49).Text, m_curRow, rmsg) < 0 Then Exit Sub

                                .Cells(m_curRow, 51).Text = CreateSimeTypeString(m_curRow)
                                If CInt(.Cells(m_curRow, 8).Value) = 0 Then
                                    SpdComm.SetCellState(spdMaster_Sheet1,
                                                         m_curRow,
                                                         10,
                                                         SpdComm.genmCellState.UnEditable_Skip)
                                End If
                            End If

                        Case 74
                            If SetSpdCellLock_ByLine_Tesu(m_curRow, m_curRow, rmsg) < 0 Then Exit Sub
                            ' Column 73 set to 0 clears columns 87 to 93 and 96, and sets column
                            ' 101 to 0.
                            If CInt(.Cells(m_curRow, 73).Value) = 0 Then
                                spdMaster.ActiveSheet.Cells(m_curRow, 87).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 88).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 89).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 90).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 91).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 92).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 93).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 96).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 101).Value = 0
                            End If

                        Case 100
                            If SetSpdCellLock_ByLine_FBTesu(m_curRow, m_curRow, rmsg) < 0 Then Exit Sub
                            ' Column 99 set to 0 sets column 101 to 0.
                            If CInt(.Cells(m_curRow, 99).Value) = 0 Then
                                spdMaster.ActiveSheet.Cells(m_curRow, 101).Value = 0
                            End If

                        Case 9
                            ' Column 8 set to 0 locks column 10 and sets it to the currency code
                            ' "JPY". Any other value makes column 10 editable again.
                            If CInt(spdMaster_Sheet1.Cells(m_curRow, 8).Value) = 0 Then
                                SpdComm.SetCellState(spdMaster_Sheet1, m_curRow, 10, SpdComm.genmCellState.UnEditable_Skip)       '通貨
                                spdMaster_Sheet1.Cells(m_curRow, 10).Text = "JPY"
                            Else
                                SpdComm.SetCellState(spdMaster_Sheet1, m_curRow, 10, SpdComm.genmCellState.Editable_NoSkip)       '通貨
                            End If

                    End Select

                    ' A change on the last row appends a row through SpdAddRow.
                    If m_curRow = .RowCount - 1 Then SpdAddRow()
                    ' Columns 2 to 4 feed SetCurrentName for the row.
                    If (m_curCol = 2 Or m_curCol = 3 Or m_curCol = 4) Then
                        SetCurrentName(m_curRow)
                    End If
                    SubChangeMode(MyMode.ItiranChanged)
                End If

            End With

        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            rmsg = ex.Message & vbNewLine & vbNewLine
            rmsg += stFrame.GetMethod().ReflectedType.ToString & vbNewLine
            rmsg += stFrame.GetMethod().Name
        Finally
            If rmsg <> "" Then MessageBox.Show(rmsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Sets a row's lock state and colour. A true column 1 locks every column from 2 to the end
    ''' with UnEditable_Skip and paints it spdDeathRowBackColor. Otherwise SetSpdCellLock decides
    ''' the row's locks, and a negative result stops with rMsg shown in Finally.
    ''' </summary>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim rMsg As String = ""
        Dim pts As New List(Of System.Drawing.Point)

        Try
            With spdMaster.ActiveSheet
                ' Column 1's Value is used directly as the condition, so an empty cell counts as
                ' False.
                If .Cells(PI_Row, 1).Value Then     '廃止行
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, 2, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, 2, PI_Row, .ColumnCount - 1).BackColor = spdDeathRowBackColor
                    .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
                Else
                    If SetSpdCellLock(PI_Row, PI_Row, rMsg) < 0 Then Exit Sub
                End If
            End With


        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            rMsg = ex.Message & vbNewLine & vbNewLine
            rMsg += stFrame.GetMethod().ReflectedType.ToString & vbNewLine
            rMsg += stFrame.GetMethod().Name
        Finally
            If rMsg <> "" Then MessageBox.Show(rMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
