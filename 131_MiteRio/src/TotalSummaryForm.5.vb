' Builds the cross-tab header area of the Excel output, writes numeric report cells with formats
' chosen by item name, and drives the report-condition screen. The checked output list, the
' selected-item list and the four sort combos are kept in step, using a fixed offset of 5 between
' list positions and sort-combo entries. SetJoken copies every control into the shared m_joken
' structure and must run before SaveJoken_ToDB, since the save and the Excel header both read
' m_joken. m_jokenNo holds the loaded condition's ID and decides whether the update and delete
' buttons are enabled. m_Syorityu stops the ItemCheck handler from running while the bulk select
' and clear buttons change check states.
Imports System.Data.SqlClient
Imports MiteRio.FK01
Imports MiteRio.FKDef
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports OfficeOpenXml.Style


Partial Public Class TotalSummaryForm
    Inherits FRM_COM01_001

#Region "EXCEL出力"

    ''' <summary>
    ''' Returns 0 on success, or -255 with the message in PO_ErrMsg. Writes the condition name to B1
    ''' and the date range to B2, then fills header row 4 from column B. The columns are the first
    ''' summary's heading, a blank spacer, one or two columns per row of PI_dtSyu2, and a total
    ''' column; rows 3 and 4 of each new column take their style from the template cells C3 and D4.
    ''' </summary>
    Private Function SetExcelTitleLine_Cross(ByRef PI_dtSyu2 As DataTable, ByRef PO_sheet As ExcelWorksheet, ByRef PO_ErrMsg As String) As Integer

        ' Failure is set first so that any exception leaves the result at -255.
        SetExcelTitleLine_Cross = -255
        Try

            PO_ErrMsg = ""

            PO_sheet.Cells("B1").Value = txtJokenNm.Text

            Dim YmdFr As String = m_joken.DenYmdFr
            Dim YmdTo As String = m_joken.DenYmdTo

            ' The dates are read as yyyyMMdd: four characters of year, then two of month, then two
            ' of day. A non-empty value shorter than 8 characters makes Substring throw, which the
            ' Catch turns into -255. An empty value is left empty, so that side of "～" shows
            ' nothing.
            If YmdFr <> "" Then
                YmdFr = YmdFr.Substring(0, 4) & "年" & YmdFr.Substring(4, 2) & "月" & YmdFr.Substring(6, 2) & "日"
            End If
            If YmdTo <> "" Then
                YmdTo = YmdTo.Substring(0, 4) & "年" & YmdTo.Substring(4, 2) & "月" & YmdTo.Substring(6, 2) & "日"
            End If
            ' InvariantInfo keeps the Gregorian calendar and plain digits for the creation date
            ' whatever the machine's culture is.
            PO_sheet.Cells("B2").Value = "伝票日付：" & YmdFr & "～" & YmdTo & " 作成日：" & Now.ToString("yyyy年MM月dd日", System.Globalization.DateTimeFormatInfo.InvariantInfo)


            Dim gR, ColNo As Integer
            ' gR is the header row and ColNo is the next free column; headings start in column B.
            gR = 4 : ColNo = 2

            '①見出し用集計
            If m_joken.SyukeiCdFmt(0) = enmCdFormat.Normal Then
                ' For a Normal-format first summary, the code heading gets a column only when
                ' CodeOn(0) is set, and the name heading always gets one. Date formats get a
                ' single column holding the code label. Example: Normal with the code on puts the
                ' code in B and the name in C, leaves D blank, and ColNo ends at 5.
                If m_joken.CodeOn(0) = True Then
                    PO_sheet.Cells(gR, ColNo).Value = m_joken.SyukeiCdStr(0)
                    ColNo = ColNo + 1
                End If
                PO_sheet.Cells(gR, ColNo).Value = m_joken.SyukeiNmStr(0)
                ColNo = ColNo + 1
            Else
                PO_sheet.Cells(gR, ColNo).Value = m_joken.SyukeiCdStr(0)
                ColNo = ColNo + 1
            End If
            ' A blank spacer column sits between the row headings and the second-summary columns.
            PO_sheet.Cells(gR, ColNo).Value = ""
            ColNo = ColNo + 1

            ' Rows 1–4 and every column left of ColNo stay fixed while scrolling. In the example
            ' above, that freezes columns A–D.
            PO_sheet.View.FreezePanes(5, ColNo)

            '②集計２年月日（日付を集計する場合→列に年月を表示したい）
            For row As Integer = 0 To PI_dtSyu2.Rows.Count - 1

                ' Each row of PI_dtSyu2 adds columns. A Normal format adds an optional code column
                ' plus a trimmed name column. Other formats add one column with the untrimmed
                ' SYUKEI_CD2.
                If m_joken.SyukeiCdFmt(1) = enmCdFormat.Normal Then
                    If m_joken.CodeOn(1) = True Then
                        PO_sheet.Cells(3, 3).Copy(PO_sheet.Cells(3, ColNo))
                        PO_sheet.Cells(4, 4).Copy(PO_sheet.Cells(4, ColNo))

                        ' CStr on a DBNull value throws, and the Catch then turns that into -255.
                        PO_sheet.Cells(gR, ColNo).Value = CStr(PI_dtSyu2.Rows(row)("SYUKEI_CD2")).Trim
                        ColNo = ColNo + 1
                    End If
                    PO_sheet.Cells(3, 3).Copy(PO_sheet.Cells(3, ColNo))
                    PO_sheet.Cells(4, 4).Copy(PO_sheet.Cells(4, ColNo))

                    PO_sheet.Cells(gR, ColNo).Value = CStr(PI_dtSyu2.Rows(row)("SYUKEI_NM2")).Trim
                    ColNo = ColNo + 1
                Else
                    PO_sheet.Cells(3, 3).Copy(PO_sheet.Cells(3, ColNo))
                    PO_sheet.Cells(4, 4).Copy(PO_sheet.Cells(4, ColNo))

                    PO_sheet.Cells(gR, ColNo).Value = CStr(PI_dtSyu2.Rows(row)("SYUKEI_CD2"))
                    ColNo = ColNo + 1
                End If
            Next
            ' A date-format second summary with CodeOn(1) gets an extra blank column before "合計";
            ' every other case gets only the total column. Example: starting at ColNo 5 with three
            ' date rows gives E, F and G, a blank H, the total in I, and ColNo 10.
            If m_joken.SyukeiCdFmt(1) <> enmCdFormat.Normal And m_joken.CodeOn(1) = True Then
                PO_sheet.Cells(3, 3).Copy(PO_sheet.Cells(3, ColNo))
                PO_sheet.Cells(4, 4).Copy(PO_sheet.Cells(4, ColNo))
                PO_sheet.Cells(gR, ColNo).Value = ""
                ColNo = ColNo + 1
                PO_sheet.Cells(3, 3).Copy(PO_sheet.Cells(3, ColNo))
                PO_sheet.Cells(4, 4).Copy(PO_sheet.Cells(4, ColNo))
                PO_sheet.Cells(gR, ColNo).Value = "合計"
                ColNo = ColNo + 1
            Else
                PO_sheet.Cells(3, 3).Copy(PO_sheet.Cells(3, ColNo))
                PO_sheet.Cells(4, 4).Copy(PO_sheet.Cells(4, ColNo))
                PO_sheet.Cells(gR, ColNo).Value = "合計"
                ColNo = ColNo + 1
            End If
            '年間をまとめてるので右端に罫線
            PO_sheet.Cells(3, ColNo - 1, 4, ColNo - 1).Style.Border.Right.Style = ExcelBorderStyle.Thin

            SetExcelTitleLine_Cross = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and method where the
            ' exception was caught. The same pattern is used in every Catch below.
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Picks the cell format from the item name. Names containing "粗利率" use "#0%", so 0.25 shows as
    ''' 25%. Names containing both "平均" and "単価" use MakeNumberFormat. For both of these, zero
    ''' leaves the cell empty instead of showing 0. All other items get a numeric format only when
    ''' PI_SyosuKeta is numeric; otherwise the value goes in as text.
    ''' </summary>
    Private Sub SetExcel_Value(ByVal PI_itemNm As String, ByVal PI_RowNo As Integer, ByVal PI_ColNo As Integer, ByVal PI_Value As Decimal, ByVal PI_SyosuKeta As String, _
                               ByRef PO_sheet As ExcelWorksheet)

        ' IndexOf matches anywhere in the name, so any name that contains "粗利率" takes this branch.
        If PI_itemNm.IndexOf("粗利率") >= 0 Then
            If PI_Value = 0 Then
                PO_sheet.Cells(PI_RowNo, PI_ColNo).Value = ""
            Else
                PO_sheet.Cells(PI_RowNo, PI_ColNo).Style.Numberformat.Format = "#0%"
                PO_sheet.Cells(PI_RowNo, PI_ColNo).Value = PI_Value
            End If
        ElseIf PI_itemNm.IndexOf("平均") >= 0 And PI_itemNm.IndexOf("単価") >= 0 Then '(平均)(加重平均)単価
            If PI_Value = 0 Then
                PO_sheet.Cells(PI_RowNo, PI_ColNo).Value = ""
            Else
                PO_sheet.Cells(PI_RowNo, PI_ColNo).Style.Numberformat.Format = MakeNumberFormat(PI_SyosuKeta)
                PO_sheet.Cells(PI_RowNo, PI_ColNo).Value = PI_Value
            End If
        Else
            ' SetJoken stores "率" as the digits value for rate items other than gross margin; that
            ' value isn't numeric, so such items reach the text branch.
            If IsNumeric(PI_SyosuKeta) = True Then
                PO_sheet.Cells(PI_RowNo, PI_ColNo).Style.Numberformat.Format = MakeNumberFormat(PI_SyosuKeta)
                PO_sheet.Cells(PI_RowNo, PI_ColNo).Value = PI_Value
            Else
                ' A value written as a string is text in Excel, so formulas won't treat it as a
                ' number.
                PO_sheet.Cells(PI_RowNo, PI_ColNo).Value = CStr(PI_Value)
            End If
        End If

    End Sub

#End Region

#Region "イベント"

    ''' <summary>
    ''' Adds or removes the clicked output item in lstSelectItem and shows or hides it in all four
    ''' sort combos. The item and index are taken from the list's current selection.
    ''' </summary>
    Private Sub lstOutputItem_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) _
            Handles lstOutputItem.ItemCheck

        ' A list position maps to sort-combo entry 5 + position; for example, position 2 maps to
        ' entry 7. btnAllSelect and btnAllKaijo use the literal 5 and must stay in step with this
        ' value.
        Const C_PROGRAM As Integer = 5 '項目開始行

        Dim strMsg As String = ""
        ' While a bulk button is running, m_Syorityu is set and this handler leaves everything to
        ' that button, so items aren't added twice.
        Try

            '処理中なら終了
            If m_Syorityu = True Then Exit Try

            Dim strItem As String = lstOutputItem.SelectedItem.ToString.Trim
            Dim Index As Integer = C_PROGRAM + lstOutputItem.SelectedIndex

            ' ItemCheck fires before the state changes, so CurrentValue is the old state: anything
            ' not yet Checked is being checked now.
            If e.CurrentValue <> CheckState.Checked Then '選択

                lstSelectItem.Items.Add(strItem)
                lstSelectItem.SelectedIndex = lstSelectItem.Items.Count - 1

                '粗利率と累計と(平均)(加重平均)単価は並び替えしない
                If strItem <> "粗利率" And strItem.IndexOf("累計") < 0 And Not (strItem.IndexOf("平均") >= 0 And strItem.IndexOf("単価") >= 0) Then
                    For i As Integer = 0 To 3
                        m_ctlCboSortItem(i).Items(Index).Visible = True
                    Next
                End If
            Else '選択解除
                ' Remove deletes the first matching string. Any sort combo that had this item
                ' selected is reset to entry 0, so no sort refers to an item that is no longer
                ' output.
                lstSelectItem.Items.Remove(strItem)
                For i As Integer = 0 To 3
                    m_ctlCboSortItem(i).Items(Index).Visible = False
                    If m_ctlCboSortItem(i).SelectedIndex = Index Then
                        m_ctlCboSortItem(i).SelectedIndex = 0
                    End If
                Next
            End If
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '消費税の計算区分のチェック
    Private Sub chkZeiKomi_CheckedChanged(sender As Object, e As EventArgs) _
            Handles TaxIncludedCheck.CheckedChanged

        ' The tax calculation method can only be edited while tax-included is checked.
        If TaxIncludedCheck.Checked Then
            cboZeiSyutuHou.ReadOnly = False
        Else
            cboZeiSyutuHou.ReadOnly = True
        End If

    End Sub

#End Region

#Region "画面操作"

    ''' <summary>
    ''' One handler serves both Add and Update, and sender tells them apart. For Add, the saved
    ''' names are reloaded and a trimmed duplicate is refused. Then come FncErrCheck, an operation
    ''' log entry, SetJoken and SaveJoken_ToDB. A nonzero m_jokenNo after the save switches the
    ''' buttons to update/delete mode.
    ''' </summary>
    Private Sub btnJokenAdd_Click(sender As Object, e As EventArgs) _
            Handles btnJokenUpd.Click, btnJokenAdd.Click

        Dim dbErrmsg As String = ""
        Try

            txtJokenNm.Text = txtJokenNm.Text.Trim
            If txtJokenNm.Text = "" Then
                MessageBox.Show("帳票種類名を入力してください", "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.ActiveControl = txtJokenNm
                ' Exit Try still runs the Finally block, which re-enables the form; dbErrmsg is
                ' empty, so no second message appears.
                Exit Try
            End If

            ' The form is disabled during database work, and the Finally block restores it on
            ' every path.
            Me.Enabled = False : Me.Cursor = Cursors.WaitCursor

            If sender Is btnJokenAdd Then
                '既存チェック
                If ReadJokenNm_FromDB(m_tyohyoList, dbErrmsg) < 0 Then Exit Try
                For i As Integer = 0 To m_tyohyoList.Count - 1
                    If txtJokenNm.Text.Trim = m_tyohyoList(i).Nm.Trim Then
                        MessageBox.Show("既に同じ帳票種類名が登録されています。帳票種類名を変更してください",
                                        "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Me.ActiveControl = txtJokenNm
                        Exit Try
                    End If
                Next
            End If

            If FncErrCheck() < 0 Then Exit Try

            If sender Is btnJokenAdd Then
                FK01_WriteOpeLog("追加", "帳票種類名: " & txtJokenNm.Text & ", " & cboSyosiki.Text & ", 対象伝票: " & cboDenpyo.Text)
            Else
                FK01_WriteOpeLog("更新", "帳票種類名: " & txtJokenNm.Text & ", " & cboSyosiki.Text & ", 対象伝票: " & cboDenpyo.Text)
            End If

            'DBへ保存
            '印字条件構造体へセット
            If SetJoken(dbErrmsg) < 0 Then
                Exit Try
            End If
            If sender Is btnJokenAdd Then
                '新規の場合のみID=0
                m_jokenNo = 0
            End If
            ' For Add, m_jokenNo was cleared just above, so the save is made with ID 0.
            If SaveJoken_ToDB(m_jokenNo, False, dbErrmsg) < 0 Then Exit Try

            If m_jokenNo <> 0 Then
                btnJokenAdd.Enabled = False : btnJokenUpd.Enabled = True : btnJokenDel.Enabled = True
            End If
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            dbErrmsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            Me.Enabled = True : Me.Cursor = Cursors.Default
            If dbErrmsg <> "" Then
                MessageBox.Show(dbErrmsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation, logs the deletion, calls SaveJoken_ToDB with the delete flag set, and
    ''' clears m_jokenNo. It then disables Update and Delete and calls the dropdown-open handler
    ''' directly to refresh the condition list.
    ''' </summary>
    Private Sub btnJokenDel_Click(sender As Object, e As EventArgs) _
            Handles btnJokenDel.Click

        Dim dbErrmsg As String = ""
        Try

            ' Answering No changes nothing; the form was never disabled.
            If MessageBox.Show("選択中の帳票種類を削除してもよろしいですか？", "合計集計表", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Try
            End If

            Me.Enabled = False : Me.Cursor = Cursors.WaitCursor
            FK01_WriteOpeLog("削除", "帳票種類名: " & txtJokenNm.Text)

            If SaveJoken_ToDB(m_jokenNo, True, dbErrmsg) < 0 Then Exit Try

            m_jokenNo = 0
            btnJokenUpd.Enabled = False : btnJokenDel.Enabled = False

            '帳票選択プルダウンから削除した旨を反映する
            txtJokenNm_DropDownOpen(Nothing, New DropDownOpeningEventArgs())

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            dbErrmsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            Me.Enabled = True : Me.Cursor = Cursors.Default
            If dbErrmsg <> "" Then
                MessageBox.Show(dbErrmsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Copies every condition control into m_joken and returns 0, or -255 with a message. A combo
    ''' with no selected item makes .Tag throw, which ends here as -255.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        SetJoken = -255
        Try

            With m_joken 'グローバル変数に保存
                .JokenNm = txtJokenNm.Text.Trim
                .Syosiki = CType(cboSyosiki.SelectedItem.Tag, enmSyosiki)
                .TaisyoDen = CType(cboDenpyo.SelectedItem.Tag, enmDenpyo)

                For i As Integer = 0 To 3

                    .Syukei(i) = _summaryCombos(i).SelectedItem.Tag  '集計項目
                    .CodeOn(i) = m_ctlChkCodeOn(i).Checked           'コード

                    ' Total flags exist only for summaries 1–3, and the sheet-per-break flag is
                    ' stored once, on the first pass.
                    If i <= 2 Then '集計３までだけ
                        .GokeiOn(i) = _totalCheckBoxes(i).Checked
                    End If
                    If i = 0 Then
                        .KaiSheetOn = chkKaiSheet.Checked
                    End If

                    ' The combo text is split at the full-width "＋"; for example, "A＋B" gives code
                    ' "A" and name "B". The test is > 0, so text with "＋" only at the start is
                    ' kept whole as the code.
                    If _summaryCombos(i).Text.IndexOf("＋") > 0 Then  '集計が複数含まれた場合
                        .SyukeiCdStr(i) = _summaryCombos(i).Text.Substring(0, _summaryCombos(i).Text.IndexOf("＋"))
                        .SyukeiNmStr(i) = _summaryCombos(i).Text.Substring(_summaryCombos(i).Text.IndexOf("＋") + 1)
                    Else
                        .SyukeiCdStr(i) = _summaryCombos(i).Text
                        .SyukeiNmStr(i) = ""
                    End If

                    ' The format comes from the code label: "年月度" gives YearMonth, the listed
                    ' slip-date labels give YearMonthDay, and anything else is Normal.
                    ' SetExcelTitleLine_Cross uses this to decide how many header columns to lay
                    ' out.
                    If .SyukeiCdStr(i) = "年月度" Then
                        .SyukeiCdFmt(i) = enmCdFormat.YearMonth
                    ElseIf .SyukeiCdStr(i) = "受注日" Or .SyukeiCdStr(i) = "売上日" Or .SyukeiCdStr(i) = "発注日" Or .SyukeiCdStr(i) = "仕入日" _
                            Or .SyukeiCdStr(i) = "明細納期" Then
                        .SyukeiCdFmt(i) = enmCdFormat.YearMonthDay
                    Else
                        .SyukeiCdFmt(i) = enmCdFormat.Normal
                    End If

                Next

                .Zeikomi = TaxIncludedCheck.Checked

                .ZeiSyutuHou = cboZeiSyutuHou.SelectedItem.Tag
                ' Entry 0 of the combo means no parent-child aggregation.
                If ParentAggregateCombo.SelectedIndex = 0 Then
                    .OyakoSyuyaku = False
                Else
                    .OyakoSyuyaku = True
                End If

                ' Lists and derived names are reset before rebuilding, so repeated saves don't
                ' pile up entries.
                .OutputItem.Clear()
                .OutputItemKeta.Clear()
                .ArariRituNm = ""
                .AvgTnkNm = ""
                .ZanAri = False
                For i As Integer = 0 To lstSelectItem.Items.Count - 1
                    .OutputItem.Add(lstSelectItem.Items(i).ToString.Trim)

                    Dim str As String = lstSelectItem.Items(i).ToString
                    ' The order of the tests matters. A name containing "数" gets quantity digits
                    ' even if it also contains "単価" or "率". "率" is only reached when neither of
                    ' the others matches, and everything else gets "0".
                    If str.IndexOf("数") >= 0 Then       '「数」を含む項目
                        .OutputItemKeta.Add(gKetaSUR_SYOSU_DISP)
                    ElseIf str.IndexOf("単価") >= 0 Then '「単価」を含む項目
                        .OutputItemKeta.Add(gKetaTANKA_SYOSU_DISP)
                    ElseIf str.IndexOf("率") >= 0 Then 'XXX率
                        .OutputItemKeta.Add("率")
                    Else
                        .OutputItemKeta.Add("0")
                    End If
                    ' If several selected items match, the last one wins for ArariRituNm and for
                    ' AvgTnkNm.
                    If str.IndexOf("粗利率") >= 0 Then
                        .ArariRituNm = lstSelectItem.Items(i).ToString
                    End If
                    If str.IndexOf("平均") >= 0 And str.IndexOf("単価") >= 0 Then
                        .AvgTnkNm = lstSelectItem.Items(i).ToString
                    End If
                    ' ZanAri is set when any selected item mentions order or purchase-order
                    ' backlog.
                    If str.IndexOf("受注残") >= 0 Or str.IndexOf("発注残") >= 0 Then
                        .ZanAri = True
                    End If

                Next

                For i As Integer = 0 To 3
                    .SortItem(i) = m_ctlCboSortItem(i).SelectedItem.Tag.ToString.Trim
                    .SortType(i) = CStr(m_ctlCboSortType(i).SelectedItem.Tag)
                Next

                .DenYmdFr = txtDenYmdFr.Text.Trim           '伝票日付FROM
                .DenYmdTo = txtDenYmdTo.Text.Trim           '伝票日付TO
                ' With no business unit selected, JigyouCd keeps whatever value m_joken already
                ' held.
                If BusinessUnitCombo.SelectedItem IsNot Nothing Then
                    .JigyouCd = CStr(BusinessUnitCombo.SelectedItem.Tag).Trim   '事業所コード
                End If
                ' The same pair of text boxes supplies the customer range for Order and Uri slips
                ' and the supplier range for all others; the unused pair is cleared.
                If .TaisyoDen = enmDenpyo.Order Or .TaisyoDen = enmDenpyo.Uri Then
                    .TokskCdFr = txtTokskCdFr.Text               '得意先コードFROM
                    .TokskCdTo = txtTokskCdTo.Text               '得意先コードTO

                    .SirskCdFr = ""                              '仕入先コードFROM
                    .SirskCdTo = ""                              '仕入先コードTO

                Else
                    .TokskCdFr = ""                             '得意先コードFROM
                    .TokskCdTo = ""                             '得意先コードTO

                    .SirskCdFr = txtTokskCdFr.Text              '仕入先コードFROM
                    .SirskCdTo = txtTokskCdTo.Text              '仕入先コードTO

                End If
                .HinCdFr = txtHinCdFr.Text                      '商品コードFROM
                .HinCdTo = txtHinCdTo.Text                      '商品コードTO
            End With

            SetJoken = 0

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Sets m_Syorityu so the ItemCheck handler does nothing, then checks each unchecked item. Each
    ''' such item is appended to lstSelectItem and, unless it is a rate, cumulative or average-price
    ''' item, shown at sort-combo entry 5 + i. Items that were already checked are skipped, so none
    ''' is listed twice. Update is enabled only when a saved condition is loaded.
    ''' </summary>
    Private Sub btnAllSelect_Click(sender As Object, e As EventArgs) _
            Handles btnAllSelect.Click

        Dim strMsg As String = ""
        Try

            m_Syorityu = True
            btnJokenUpd.Enabled = (m_jokenNo <> 0)

            For i As Integer = 0 To lstOutputItem.Items.Count - 1
                If lstOutputItem.GetItemChecked(i) = False Then '選択でないのが
                    lstOutputItem.SetItemChecked(i, True) '選択する
                    Dim strItem As String = lstOutputItem.Items(i).ToString
                    lstSelectItem.Items.Add(strItem)

                    '粗利率と累計と(平均)(加重平均)単価は並び替えしない
                    If strItem <> "粗利率" And strItem.IndexOf("累計") < 0 And Not (strItem.IndexOf("平均") >= 0 And strItem.IndexOf("単価") >= 0) Then
                        For j As Integer = 0 To 3
                            m_ctlCboSortItem(j).Items(5 + i).Visible = True
                        Next
                    End If
                End If
            Next
            ' The first selected item is highlighted; an empty list clears the selection.
            If lstSelectItem.Items.Count > 0 Then
                lstSelectItem.SelectedIndex = 0
            Else
                lstSelectItem.SelectedIndex = -1
            End If

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            m_Syorityu = False
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets m_Syorityu, unchecks every output item, hides each one in all four sort combos at entry
    ''' 5 + i, and empties lstSelectItem.
    ''' </summary>
    Private Sub btnAllKaijo_Click(sender As Object, e As EventArgs) _
            Handles btnAllKaijo.Click

        Dim strMsg As String = ""
        Try

            m_Syorityu = True

            For i As Integer = 0 To lstOutputItem.Items.Count - 1
                lstOutputItem.SetItemChecked(i, False) '解除

                For j As Integer = 0 To 3
                    m_ctlCboSortItem(j).Items(5 + i).Visible = False
                Next
            Next

            lstSelectItem.Items.Clear()

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            m_Syorityu = False
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs after a layout choice. It makes sure a slip type is selected, lets DenpyoChanged
    ''' rebuild what depends on it, then sets the labels and visibility. Entry 0 is the vertical
    ''' totals layout, with four summary items. Any other entry is the cross layout: vertical and
    ''' horizontal labels, items 3–4 and their options hidden, and sort items 1–2 read-only.
    ''' </summary>
    Private Sub cboSyosiki_SelectedIndexChanged(sender As Object, e As EventArgs) _
            Handles cboSyosiki.SelectedIndexChanged

        Dim strMsg As String = ""
        Try

            If cboSyosiki.SelectedIndex = -1 Then Exit Try
            If cboDenpyo.SelectedIndex = -1 Then cboDenpyo.SelectedIndex = 0

            ' A failure in DenpyoChanged leaves its message in strMsg, and the Finally block shows
            ' it.
            If DenpyoChanged(strMsg) < 0 Then Exit Try

            '書式変更時の初期化 集計項目3/4の非表示とその関連項目
            Dim bn As Boolean
            If cboSyosiki.SelectedIndex = 0 Then '縦計表
                lblSyukei1.Text = "集計項目１"
                lblSyukei2.Text = "集計項目２"
                lblSyukei3.Text = "集計項目３"
                lblSyukei4.Text = "集計項目４"
                cboSortItem1.ReadOnly = False
                cboSortItem2.ReadOnly = False
                bn = True
            Else
                lblSyukei1.Text = "集計項目 縦"
                lblSyukei2.Text = "集計項目 横"
                cboSortItem1.ReadOnly = True
                cboSortItem2.ReadOnly = True
                bn = False
            End If
            lblSyukei3.Visible = bn : AggregateCombo3.Visible = bn
            lblSyukei4.Visible = bn : AggregateCombo4.Visible = bn
            TotalCheck1.Visible = bn : TotalCheck2.Visible = bn : TotalOn3Check.Visible = bn
            chkKaiSheet.Visible = bn
            chkCodeOn3.Visible = bn : chkCodeOn4.Visible = bn
            cboSortItem3.Visible = bn : cboSortItem4.Visible = bn
            cboSortType3.Visible = bn : cboSortType4.Visible = bn

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

End Class
