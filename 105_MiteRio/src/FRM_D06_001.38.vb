' Handles the slip-entry form's title menu, its display-settings dialog, font and column-width
' resets, and the attached-file controls. Menu clicks either open another program by the item's
' Tag or dispatch on the item's text. Display and function settings pass between the shared
' g_Settei lists and stored operation info: ReadUnyo_Settei loads them, and the ChangeFromSettei_*
' methods apply and save them. The file buttons keep lblFilePath's Text and Tag in step and set
' the web-report change and clear flags and the upload checkbox. Every handler catches its own
' exceptions and shows one message box from its Finally block.
Imports System.Runtime.InteropServices
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.Win

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' An item with a Tag opens the program that the Tag names. An item without one is matched on
    ''' its exact caption, including the "(&amp;X)" accelerator, so a renamed caption stops reaching
    ''' its branch without any error.
    ''' </summary>
    Private Sub TitleMenuItem_Click(sender As Object, e As EventArgs)

        ' Any text left here when the handler ends is shown by the Finally block, including text
        ' that ShrinkHeaderPanel receives through this variable.
        Dim strMsg As String = ""

        Try
            Dim tsmiSample As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If tsmiSample.Tag IsNot Nothing Then
                Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(CStr(tsmiSample.Tag))
                ' Keeps the wait cursor on screen for a second after the call returns, before the
                ' cursor is restored.
                System.Threading.Thread.Sleep(1000)
                Cursor = Cursors.Default
            Else
                Select Case tsmiSample.Text
                    Case "税処理区分変更(&Z)"
                        btnChangeTaxProcFl_Click(Nothing, Nothing)
                    Case "得意先債権情報を表示(&U)"
                        Cursor = Cursors.WaitCursor
                        ' A fresh, unfilled key is passed together with True.
                        Dim ObjKey As New FK20.typFK20Saiken
                        GetSaikenInfo(True, ObjKey)
                        System.Threading.Thread.Sleep(1000)
                        Cursor = Cursors.Default

                    Case "伝票設定(&D)"
                        ' The cell editor is closed and the active cell is moved to the first
                        ' field column of the current row before the dialog opens, because the
                        ' settings it applies can hide or restyle columns.
                        HideEditor(True) ' 外観
                        spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)
                        Dim Frm As New FRM_D06_011
                        ' Cancel or any result other than OK leaves every setting untouched.
                        If Frm.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Select
                        ChangeFromSettei_Hyoji()
                        If grpHd.Visible Then
                            ' The header panel is shrunk again only while the header group is
                            ' visible and the form is in one of the three *_2 modes.
                            If m_Mode = MyMode.Add_2 OrElse m_Mode = MyMode.Delete_2 OrElse
                                m_Mode = MyMode.Edit_2 Then
                                ShrinkHeaderPanel(strMsg)
                            End If
                        End If
                        ' Function settings are saved after the display settings are applied.
                        ChangeFromSettei_Kinou()
                    Case "フォントサイズ大(&B)"
                        ' Adds or subtracts one point from the current size, so 9 becomes 10 or 8.
                        ' Reaching zero makes the Font constructor throw, and that error is shown
                        ' as a message.
                        ChangeFromSettei_FontSize(Me.Font.Size + 1)
                    Case "フォントサイズ小(&S)"
                        ChangeFromSettei_FontSize(Me.Font.Size - 1)
                    Case "明細列幅クリア(&W)"
                        SetspdWidthClear()
                    Case "前伝票(&J)"
                        ' The previous-slip item passes 0 and the next-slip item passes 1.
                        MoveDenpyo(0)
                    Case "後伝票(&K)"
                        MoveDenpyo(1)
                End Select
            End If

            Exit Sub

        Catch ex As Exception
            ' Frame 0 is this method, so the message gives the exception text followed by the
            ' class and method name.
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies each g_Settei display flag to the screen by index, stores it as operation info, and
    ''' then refreshes the spread cells.
    ''' </summary>
    Private Sub ChangeFromSettei_Hyoji()

        Dim strMsg As String = ""

        '明細スプレッド表示の有/無設定
        Dim ChktypSpdFldSOK As Boolean = True    '正伝
        ' These two start True, so the main column stays visible unless items 9 and 10 are both
        ' read as off.
        Dim ChktypSpdFldSKK As Boolean = True    '仮伝     20200915

        Dim PicON As Windows.Forms.Control = Nothing
        Dim focusPic As Windows.Forms.Control = Nothing

        Try

            '項目の表示・非表示制御
            With g_Settei
                '画面上部
                For ii As Integer = 0 To .Hyoji_ItemName.Count - 1
                    ' Both are reset on every pass so that a parent panel is not shown again for a
                    ' later index that sets neither.
                    PicON = Nothing : focusPic = Nothing
                    Dim PicFl As Boolean = .Hyoji_ItemValue(ii)
                    ' Indexes 0 to 8 show or hide header controls. Indexes 9, 10, 11 and 14 only
                    ' make header captions transparent and keep their columns. Indexes 12, 13 and
                    ' 15 to 17 hide whole columns. Any higher index changes nothing on screen but
                    ' is still saved.
                    Select Case ii
                        Case 0 : lblTiku_Title.Visible = PicFl : txtTikuCd.Visible = PicFl : lblTikuNm.Visible = PicFl
                            PicON = lblTiku_Title
                        Case 1 : lblGotantou_Title.Visible = PicFl : lblGotantou_Sama.Visible = PicFl : txtGotantou.Visible = PicFl
                            PicON = lblGotantou_Title
                        Case 2 : lblNounyu_Title.Visible = PicFl : txtNounyuCd.Visible = PicFl : txtNounyuNm1.Visible = PicFl : txtNounyuNm2.Visible = PicFl
                            PicON = lblNounyu_Title
                            lblTelFaxNo_Title.Visible = PicFl : txtTelNo.Visible = PicFl : txtFaxNo.Visible = PicFl
                            ' PicON is reassigned here, so only this label's parent is shown for
                            ' index 2.
                            PicON = lblTelFaxNo_Title
                        Case 3 : lblAdr_Title.Visible = PicFl : txtPostNo.Visible = PicFl : txtAdr1.Visible = PicFl : txtAdr2.Visible = PicFl
                            PicON = lblAdr_Title
                            txtAdr3.Visible = PicFl : txtAdr4.Visible = PicFl : lblNounyuGotantou_Title.Visible = PicFl : txtNounyuGotantou.Visible = PicFl
                            lblNounyuGotantou_Sama.Visible = PicFl
                            focusPic = txtAdr3
                        Case 4 : lblKenmei_Title.Visible = PicFl : txtKenmei.Visible = PicFl
                            PicON = lblKenmei_Title
                        Case 5 : lblTokskTno_Title.Visible = PicFl : txtTokskTno.Visible = PicFl
                            PicON = lblTokskTno_Title
                        Case 6 : lblTekiyou_Title.Visible = PicFl : txtTekiCd.Visible = PicFl : txtTekiNm1.Visible = PicFl : txtTekiNm2.Visible = PicFl
                            PicON = lblTekiyou_Title
                        Case 7 : btnMemo.Visible = PicFl : lblMemo.Visible = PicFl
                            PicON = btnMemo
                        Case 8 : lblFilePath_Title.Visible = PicFl : btnFileSansyo.Visible = PicFl : btnFileClear.Visible = PicFl : lblFilePath.Visible = PicFl
                            PicON = lblFilePath_Title
                        Case 9
                            Dim wkTenpoFld As New List(Of SpdComm2.gtypSpdFldInfo)
                            wkTenpoFld.Add(m_SpdInfo.Fld(10))
                            For i As Integer = 0 To wkTenpoFld.Count - 1
                                ' Hides the caption by painting it transparent, while the column
                                ' and its cells stay in place.
                                spd1_Main.ColumnHeader.Cells(wkTenpoFld(i).Dan, wkTenpoFld(i).Retu).ForeColor = If(PicFl, Color.Black, Color.Transparent)
                            Next
                            ChktypSpdFldSOK = PicFl 'セルブロックが正伝？

                            '↓↓----20200915
                        Case 10
                            Dim wkShireFld As New List(Of SpdComm2.gtypSpdFldInfo)
                            wkShireFld.Add(m_SpdInfo.Fld(11))
                            For i As Integer = 0 To wkShireFld.Count - 1
                                spd1_Main.ColumnHeader.Cells(wkShireFld(i).Dan, wkShireFld(i).Retu).ForeColor = If(PicFl, Color.Black, Color.Transparent)
                            Next
                            ChktypSpdFldSKK = PicFl 'セルブロックが仮伝
                            '↑↑----------
                        Case 11
                            Dim wkHyojiFld As New List(Of SpdComm2.gtypSpdFldInfo)
                            wkHyojiFld.Add(m_SpdInfo.Fld(22))
                            wkHyojiFld.Add(m_SpdInfo.Fld(23))
                            For i As Integer = 0 To wkHyojiFld.Count - 1
                                spd1_Main.ColumnHeader.Cells(wkHyojiFld(i).Dan, wkHyojiFld(i).Retu).ForeColor = If(PicFl, Color.Black, Color.Transparent)
                            Next
                        Case 12
                            ' Uses the column number stored in the field table, so the same field
                            ' is hidden wherever the layout puts it.
                            spd1_Main.Columns(m_SpdInfo.Fld(13).Retu).Visible = PicFl
                            '---20200915
                        Case 13
                            spd1_Main.Columns(m_SpdInfo.Fld(14).Retu).Visible = PicFl
                            '-------------
                        Case 14
                            Dim wkHyojiFld As New List(Of SpdComm2.gtypSpdFldInfo)
                            wkHyojiFld.Add(m_SpdInfo.Fld(17))
                            wkHyojiFld.Add(m_SpdInfo.Fld(18))
                            For i As Integer = 0 To wkHyojiFld.Count - 1
                                spd1_Main.ColumnHeader.Cells(wkHyojiFld(i).Dan, wkHyojiFld(i).Retu).ForeColor = If(PicFl, Color.Black, Color.Transparent)
                            Next
                        Case 15
                            spd1_Main.Columns(m_SpdInfo.Fld(29).Retu).Visible = PicFl
                        Case 16
                            spd1_Main.Columns(m_SpdInfo.Fld(26).Retu).Visible = PicFl
                        Case 17
                            spd1_Main.Columns(m_SpdInfo.Fld(31).Retu).Visible = PicFl
                    End Select
                    ' A parent panel is only ever made visible here and never hidden, even when
                    ' the item is turned off.
                    If PicON IsNot Nothing Then
                        If PicFl Then PicON.Parent.Visible = True
                    End If
                    If focusPic IsNot Nothing Then
                        If PicFl Then
                            ' A parent tagged "海外" is shown only when the current customer's
                            ' GAIKOKU_FL is Soto, and every other parent is shown unconditionally.
                            If CStr(focusPic.Parent.Tag) = "海外" Then
                                If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                                    focusPic.Parent.Visible = True
                                End If
                            Else
                                focusPic.Parent.Visible = True
                            End If
                        End If
                    End If

                    '運用情報更新
                    Dim wkKey As String = .Hyoji_ItemName(ii)
                    ' Settings are stored under the input operator only when HYOJI_SETTEI_TANTO is
                    ' Ari, and otherwise under the literal key "9999". ReadUnyo_Settei reads back
                    ' with the same choice.
                    If FK01.gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                        FK01.FK01_WriteUnyoInfo("D06", FK01.gstrInpMan, wkKey, If(PicFl = True, "1", "0"), "")
                    Else
                        FK01.FK01_WriteUnyoInfo("D06", "9999", wkKey, If(PicFl = True, "1", "0"), "")
                    End If
                Next

                '2020.09.15
                'スプレッド表示
                If ChktypSpdFldSOK OrElse ChktypSpdFldSKK Then  '正伝　仮伝
                    ' The Fld(10) column is visible if item 9 or item 10 is on. For example, 9 off
                    ' and 10 on keeps it visible, and only both off hides it.
                    spd1_Main.Columns(m_SpdInfo.Fld(10).Retu).Visible = True 'メインスプレッドを表示させるために必要
                Else
                    spd1_Main.Columns(m_SpdInfo.Fld(10).Retu).Visible = False 'メインスプレッド非表示にする
                End If


                'セルブロック表示のため追加-----20200915
                For i = 0 To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                    SpdSetCellState_OneLine(i)
                Next
            End With
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves every function-setting flag from g_Settei as "1" or "0", always under the input
    ''' operator, with no screen change here.
    ''' </summary>
    Private Sub ChangeFromSettei_Kinou()

        Dim strMsg As String = ""

        Try

            With g_Settei
                For ii As Integer = 0 To .Kinou_ItemName.Count - 1
                    Dim PicFl As Boolean = .Kinou_ItemValue(ii)

                    '運用情報更新
                    Dim wkKey As String = .Kinou_ItemName(ii)
                    FK01.FK01_WriteUnyoInfo("D06", FK01.gstrInpMan, wkKey, If(PicFl = True, "1", "0"), "")
                Next

            End With
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Closes the editor and resets the active cell before the form font changes, then saves the
    ''' new size as text under "FormFontSize", which ReadUnyo_Settei reads into FromFontSize.
    ''' </summary>
    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)

        Dim strMsg As String = ""

        Try

            HideEditor(True) ' 外観
            spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)
            Dim fNow As Font = Me.Font
            ' Only the family name and size are carried over, so the new font takes the default
            ' style.
            Me.Font = New Font(fNow.Name, PI_fontSize)
            FK01.FK01_WriteUnyoInfo("D06", FK01.gstrInpMan, "FormFontSize", CType(Me.Font.Size, String), "")

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Informs the user, then blanks the "spdWidth" entry in this form's section of the program ini
    ''' file and clears m_saveSpdWidth. The message asks the user to close and reopen the entry
    ''' screen.
    ''' </summary>
    Private Sub SetspdWidthClear()

        Dim strMsg As String = ""

        Try

            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbCrLf _
                                       & "一旦伝票入力画面を終了して開きなおしてください",
                                           C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            m_saveSpdWidth = False
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", "")

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads display flags, function flags and the saved font size into g_Settei. Only keys whose
    ''' names match an item list are applied, and any stored value other than "1" reads as False.
    ''' </summary>
    Private Sub ReadUnyo_Settei()

        Dim strMsg As String = ""
        Dim unyo As New List(Of FK01.gtypUnyoInfo)

        Try

            With g_Settei

                If FK01.gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                    ' Display flags use the same operator-or-"9999" key choice as
                    ' ChangeFromSettei_Hyoji. A message returned here is shown by the Finally
                    ' block.
                    FK01.FK01_GetUnyoInfo("D06", FK01.gstrInpMan, "", unyo, strMsg)
                Else
                    FK01.FK01_GetUnyoInfo("D06", "9999", "", unyo, strMsg)
                End If

                Dim KeyName As String = ""
                Dim KeyValue As String = ""
                For ii As Integer = 0 To unyo.Count - 1
                    KeyName = unyo(ii).UNYO_KEY
                    KeyValue = unyo(ii).UNYO_VAL
                    Dim PicFl As Boolean = If(KeyValue = "1", True, False)

                    For jj As Integer = 0 To .Hyoji_ItemName.Count - 1
                        ' The first item with a matching name takes the value. Keys with no
                        ' matching item are skipped.
                        If KeyName = .Hyoji_ItemName(jj) Then
                            '項目の表示・非表示制御
                            .Hyoji_ItemValue(jj) = PicFl
                            Exit For
                        End If
                    Next

                Next

                ' The second read always uses the input operator, matching how the function flags
                ' and the font size are written.
                FK01.FK01_GetUnyoInfo("D06", FK01.gstrInpMan, "", unyo, strMsg)
                For ii As Integer = 0 To unyo.Count - 1
                    KeyName = unyo(ii).UNYO_KEY
                    KeyValue = unyo(ii).UNYO_VAL
                    Dim PicFl As Boolean = If(KeyValue = "1", True, False)

                    If KeyName = "FormFontSize" Then
                        ' A value that does not convert to Single throws, and the error is shown
                        ' as a message, leaving any items not yet read unchanged.
                        .FromFontSize = CType(unyo(ii).UNYO_VAL, Single)
                    Else
                        For jj As Integer = 0 To .Kinou_ItemName.Count - 1
                            If KeyName = .Kinou_ItemName(jj) Then
                                '項目の表示・非表示制御
                                .Kinou_ItemValue(jj) = PicFl
                                Exit For
                            End If
                        Next
                    End If

                Next

            End With

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the combo's items with the list's name/value pairs, in list order.
    ''' </summary>
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)

        PO_Cbo.Items.Clear()
        For ii As Integer = 0 To PI_List.Count - 1
            PO_Cbo.AddList(PI_List(ii).nm, PI_List.Item(ii).value)
        Next

    End Sub

    ''' <summary>
    ''' 参照ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnFileSansyo_Click(sender As Object, e As EventArgs) Handles btnFileSansyo.Click
        ' Opens a file picker. On OK, stores the chosen path in both Text and Tag, and when web
        ' reporting is on, also sets the upload checkbox from the file extension and marks the
        ' file as changed.
        Dim strMsg As String = ""

        Try

            Dim dialog As New System.Windows.Forms.OpenFileDialog()

            If CStr(lblFilePath.Tag).Trim <> "" Then
                Dim wkFrom As String = ""
                If CStr(lblFilePath.Tag).Trim.Substring(0, 8) = "https://" Then
                    wkFrom = System.IO.Path.GetDirectoryName(m_JyuNew.FILE_PATH.Trim())
                Else
                    wkFrom = System.IO.Path.GetDirectoryName(CStr(lblFilePath.Tag).Trim())
                End If
                dialog.InitialDirectory = wkFrom
            Else
                ' With no path stored, the dialog starts at the desktop.
                dialog.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            End If

            dialog.Title = "ファイルを選択してください"
            dialog.RestoreDirectory = True

            If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                lblFilePath.Text = dialog.FileName
                lblFilePath.Tag = dialog.FileName
                If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                    Dim wkExt As String = ""
                    wkExt = System.IO.Path.GetExtension(CStr(lblFilePath.Tag).Trim()).ToLower
                    ' These seven extensions turn the upload checkbox on and make it editable. Any
                    ' other extension turns it off and locks it.
                    If wkExt = ".pdf" OrElse wkExt = ".jpeg" OrElse wkExt = ".jpg" OrElse wkExt = ".bmp" OrElse wkExt = ".png" OrElse wkExt = ".csv" OrElse wkExt = ".txt" Then
                        chkDenchoUpload.Checked = True
                        chkDenchoUpload.Enabled = True
                    Else
                        chkDenchoUpload.Checked = False
                        chkDenchoUpload.Enabled = False
                    End If
                    ' A new pick marks the file as changed and cancels any earlier clear.
                    m_WRFileChangeFl = True
                    m_WRFileClearFl = False
                End If
                ChangeKosinBtnStateToCanUse()
            End If

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                   & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 解除ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnFileClear_Click(sender As Object, e As EventArgs) Handles btnFileClear.Click

        ' The extension is read from Tag before Tag is blanked below, so it reflects the file
        ' being removed.
        If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
            Dim wkExt As String = ""
            wkExt = System.IO.Path.GetExtension(CStr(lblFilePath.Tag).Trim()).ToLower
            ' On an existing slip with a listed extension, the checkbox stays checked but locked
            ' and the clear flag is set. A new slip, or any other extension, turns it off and
            ' locks it.
            If lblMode.Text <> "新規伝票" Then
                If wkExt = ".pdf" OrElse wkExt = ".jpeg" OrElse wkExt = ".jpg" OrElse wkExt = ".bmp" OrElse wkExt = ".png" OrElse wkExt = ".csv" OrElse wkExt = ".txt" Then
                    chkDenchoUpload.Checked = True
                    chkDenchoUpload.Enabled = False
                    m_WRFileClearFl = True
                Else
                    chkDenchoUpload.Checked = False
                    chkDenchoUpload.Enabled = False
                End If
            Else
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If
        End If
        lblFilePath.Text = ""
        lblFilePath.Tag = ""
        ' Called for every clear, whether or not web reporting is on.
        ChangeKosinBtnStateToCanUse()
    End Sub

    ''' <summary>
    ''' ファイルパスクリックでファイルを起動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lblFilePath_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblFilePath.LinkClicked
        Dim strMsg As String = ""
        Dim wkDirNm As String = ""
        Dim wkDirFull As String = ""

        Try

            'WebReport接続対応
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                ' A failed helper returns early, and the message it wrote into strMsg is shown by
                ' the Finally block.
                If MDL_FK30_WebReport.ConnectToWebReportDB(strMsg) <> 0 Then
                    Return
                End If
                If MDL_FK30_WebReport.GetWRAzureInfo(strMsg) <> 0 Then
                    Return
                End If
                Dim dstWK As New DataSet
                ' Looks up a stored record for this program ID and the old slip's JDATA_NO.
                If MDL_FK30_WebReport.GetWRChoboInfo("in", "", m_PgTableInfo.PG_ID, m_JyuOld.JDATA_NO, m_PgTableInfo.PG_NM, dstWK, strMsg) <> 0 Then
                    Return
                End If
                If dstWK.Tables(0).Rows.Count <> 0 Then
                    ' A record with a non-blank CHOBO_ID is downloaded instead of opening the
                    ' local path. A blank ID, or no record at all, falls back to opening the path
                    ' in Tag.
                    If CType(dstWK.Tables(0).Rows(0)("CHOBO_ID"), String).Trim <> "" Then
                        ' The folder saved under "DownloadDirNm" is used when the read succeeds
                        ' and is not empty, and otherwise the temp folder is used.
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "DownloadDirNm", wkDirNm) = 0 And wkDirNm <> "" Then
                            wkDirFull = wkDirNm
                        Else
                            wkDirFull = FK01.gstrMyTmpDirNm
                        End If
                        ' This branch downloads the file but does not call COM08_OpenFile.
                        If MDL_FK30_WebReport.DownloadWRChobo("in", "", m_PgTableInfo.PG_ID, dstWK, wkDirFull, strMsg) <> 0 Then
                            Return
                        End If
                        ' The folder that was used is written back, so the next download goes to
                        ' the same place.
                        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "DownloadDirNm", wkDirFull)
                    Else
                        If CStr(lblFilePath.Tag).Trim() <> "" Then
                            COM08_OpenFile(CStr(lblFilePath.Tag).Trim())
                        End If
                    End If
                Else
                    If CStr(lblFilePath.Tag).Trim() <> "" Then
                        COM08_OpenFile(CStr(lblFilePath.Tag).Trim())
                    End If
                End If
            Else
                ' With web reporting off, the stored path is opened directly, and a blank Tag does
                ' nothing.
                If CStr(lblFilePath.Tag).Trim() <> "" Then
                    COM08_OpenFile(CStr(lblFilePath.Tag).Trim())
                End If
            End If
            Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message + vbCrLf + vbCrLf _
                + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf _
                + st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
End Class
