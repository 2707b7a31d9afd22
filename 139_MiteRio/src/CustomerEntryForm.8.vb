' Loads the customer list into the spreadsheet grid and starts the F5 update. FncShowItiran asks
' before discarding unregistered input, disables the form, clears the grid and starts
' bgWorkerHyoji. Its DoWork handler uses Invoke to read the search controls on the UI thread into
' the shared MDL_M32_Main.m_clsToksk.m_Joken, then calls GetToksk on the worker thread to fill
' m_tokskData. RunWorkerCompleted copies m_tokskData into the grid and re-enables the form in its
' Finally. SubF5Syori checks the input for the current target and starts bgWorkerKousin, leaving
' the form disabled once that worker has been started.
Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 once bgWorkerHyoji has been started, not once data has loaded. Returns -255 when
    ''' the user keeps the unregistered input or an exception occurs.
    ''' </summary>
    Private Function FncShowItiran() As Integer
        Dim errmsg As String = ""
        Dim rtn As Integer = -255

        Try
            ' An enabled btnF5 is taken to mean there is input not yet registered. The default
            ' button is Button2 (No), so pressing Enter keeps the input.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "得意先登録",
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    ' Declining re-opens the editor at the active cell, so the user returns to the
                    ' cell they left.
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    ' Jumps to Finally with errmsg still empty, so no message is shown and the
                    ' mode does not change; rtn stays -255.
                    Exit Try
                End If
            End If

            ' The log is written only after the discard question is passed, so a declined reload
            ' is not logged.
            FK01.FK01_WriteOpeLog("一覧表示", "事業所コード: " & cboItiranJigyou.Text)

            ' The editor is hidden before the rows are cleared below.
            HideEditor(True)

            lblSetumei.Text = ""
            ' These are undone in RunWorkerCompleted's Finally, or in the Catch below if starting
            ' the worker fails.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' The old rows are removed before the search runs, so they are gone even when the
            ' search later fails.
            spdMaster.ActiveSheet.RowCount = 0
            Me.lblCurrentName.Text = ""

            ' RunWorkerAsync throws InvalidOperationException if the worker is still busy; that
            ' exception lands in the Catch below, which restores the form.
            Me.bgWorkerHyoji.RunWorkerAsync()

            rtn = 0
        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method itself, so the message names this
            ' class and method rather than the place where the exception was raised.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            errmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            ' The form is restored here only on failure; on success it stays disabled until
            ' RunWorkerCompleted.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' A start failure puts the screen into InitErr mode after the message is closed.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return rtn
    End Function


    ''' <summary>
    ''' Runs on a worker thread. e.Result starts at -255 and becomes 0 only after GetToksk succeeds;
    ''' RunWorkerCompleted uses it as the sole success signal, because every exception is caught
    ''' here.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim errmsg As String = ""

        Try
            e.Result = -255

            ' The check boxes, text boxes and combo can only be read on the UI thread, so building
            ' the conditions is marshalled through Invoke. Invoke blocks this worker until the
            ' lambda finishes, so GetToksk below always sees the finished conditions.
            Me.Invoke(New MethodInvoker(Sub()
                With MDL_M32_Main.m_clsToksk.m_Joken
                    ' Initialize runs first because the += lines below add to SimeType and
                    ' TaxProcKbn; without it, a new search would add onto whatever the object held
                    ' from the previous one.
                    .Initialize()

                    ' The usage filter is always All, whatever the controls show.
                    .SiyoKbn = MstDef.defFindSiyoKbn.All

                    '締め区分
                    If chkFindSimeTuki.Checked = True Then
                        ' Each checked box adds its own bit (Tuki 1, Syu 2, Tudo 4). For example,
                        ' Tuki and Tudo checked gives 1 + 4 = 5. With nothing checked, SimeType
                        ' keeps the value Initialize gave it.
                        .SimeType += 1
                    End If
                    If chkFindSimeSyu.Checked = True Then
                        .SimeType += 2
                    End If
                    If chkFindSimeTudo.Checked = True Then
                        .SimeType += 4
                    End If

                    '税処理区分
                    If chkFindTaxProcSoto.Checked = True Then
                        ' The bits are Ikkatu 1, Soto 2, Uti 4 and Nasi 8, although the checks run
                        ' in a different order. For example, Soto and Nasi checked gives 2 + 8 =
                        ' 10.
                        .TaxProcKbn += 2
                    End If
                    If chkFindTaxProcUti.Checked = True Then
                        .TaxProcKbn += 4
                    End If
                    If chkFindTaxProcIkkatu.Checked = True Then
                        .TaxProcKbn += 1
                    End If
                    If chkFindTaxProcNasi.Checked = True Then
                        .TaxProcKbn += 8
                    End If

                    '外貨区分
                    If chkFindGakikokuUti.Checked = True And chkFindGakikokuSoto.Checked = True Then
                        ' Both boxes checked maps to All and one box maps to its own value. When
                        ' neither is checked, no branch assigns, so GaikokuFl keeps what
                        ' Initialize set.
                        .GaikokuFl = CLS_M32_Toksk.enmFindGaikokuFl.All
                    Else
                        If chkFindGakikokuUti.Checked = True Then
                            .GaikokuFl = CLS_M32_Toksk.enmFindGaikokuFl.Uti
                        ElseIf chkFindGakikokuSoto.Checked = True Then
                            .GaikokuFl = CLS_M32_Toksk.enmFindGaikokuFl.Soto
                        End If
                    End If

                    ' These text values are copied exactly as typed. Only the address at the next
                    ' step is trimmed.
                    .SeqskCd = txtFindSeqskCd.Text

                    ' SimeYmd_Any takes the closing-day text box as typed, with no trimming or
                    ' conversion here.
                    .SimeYmd_Any = txtFindSimebi.Text

                    .Adr_Like = txtFindAdr.Text.Trim

                    ' The five classification codes map one-to-one to TokskBnrCd1 through
                    ' TokskBnrCd5. An empty box passes an empty string, which is not the same as
                    ' leaving the property at its Initialize value.
                    .TokskBnrCd1 = txtFindTokskBnrCd1.Text
                    .TokskBnrCd2 = txtFindTokskBnrCd2.Text
                    .TokskBnrCd3 = txtFindTokskBnrCd3.Text
                    .TokskBnrCd4 = txtFindTokskBnrCd4.Text
                    .TokskBnrCd5 = txtFindTokskBnrCd5.Text


                    .TikuCd = txtFindTikuCd.Text

                    ' Takes the combo's displayed Text rather than an item Tag, unlike the office
                    ' filter below.
                    .NyukinGrpKbn = cboFindNyukinGrpKbn.Text

                    '事業所抽出条件
                    If CStr(cboItiranJigyou.SelectedItem.Tag).Trim <> "" Then
                        ' A blank Tag leaves JigyouCd at its Initialize value, so no office
                        ' condition is set.
                        .JigyouCd = CStr(cboItiranJigyou.SelectedItem.Tag)
                    End If
                End With


                '検索条件
                txtJoken.Text = Trim(txtJoken.Text)
                ' txtJoken is trimmed in place, so the box visibly loses its surrounding spaces.
                ' When it is empty, none of the three Like conditions is set.
                If txtJoken.Text <> "" Then
                    With MDL_M32_Main.m_clsToksk.m_Joken
                        ' Only one of Cd_Like, Km_Like or Nm_Like is set. Nm_Like is the fallback
                        ' when neither radSearchCd nor radSearchKm is checked.
                        If radSearchCd.Checked = True Then
                            .Cd_Like = txtJoken.Text
                        ElseIf radSearchKm.Checked = True Then
                            .Km_Like = txtJoken.Text
                        Else
                            .Nm_Like = txtJoken.Text
                        End If
                    End With
                End If
            End Sub))

            ' Runs on the worker thread after Invoke returns and fills m_tokskData. On a negative
            ' return, errmsg from GetToksk is shown in Finally and e.Result stays -255.
            If MDL_M32_Main.m_clsToksk.GetToksk(Me.m_tokskData, errmsg) < 0 Then
                Exit Try
            End If

            e.Result = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            errmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' MessageBox.Show blocks this worker, so RunWorkerCompleted runs only after the user
            ' closes the message.
            If errmsg <> "" Then
                MessageBox.Show(errmsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub

    ''' <summary>
    ''' Fills the grid from m_tokskData, applies the column styles and cell locks, and moves the
    ''' editor to the first row's DelBtn cell.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim errmsg As String = ""
        Dim hWnd As IntPtr

        Try
            ' -255 covers both a failed GetToksk and an exception in DoWork. The grid stays empty
            ' because FncShowItiran already cleared it, and the screen switches to InitErr before
            ' FK01_FncToTopGamenEx is given this form's handle.
            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)

                hWnd = Me.Handle
                FK01.FK01_FncToTopGamenEx(hWnd, errmsg)

                ' Skips the grid fill and the mode change, but Finally still re-enables the form
                ' and stops the progress animation.
                Exit Try
            End If

            With spdMaster.ActiveSheet
                ' With zero records, the styling, the fill and the cell locks are skipped. The
                ' combo reload, SpdAddRow and the move to row 0 still run.
                .RowCount = Me.m_tokskData.Count

                If .RowCount <> 0 Then
                    'チェックボックス
                    .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                    ' The text style covers Code through the last column. The integer, right-aligned
                    ' and checkbox styles below must be assigned after it, or it would overwrite
                    ' them.
                    .Cells(0, enmCol.Code, .RowCount - 1, spdMaster.ActiveSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                    ' Integer style goes on the columns later set through Value from numeric
                    ' fields.
                    .Cells(0, enmCol.BudgetTargetAmount, .RowCount - 1, enmCol.BudgetTargetAmount).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.BudgetResultAmount, .RowCount - 1, enmCol.BudgetResultAmount).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.TegataSite, .RowCount - 1, enmCol.TegataSite).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.TkaKakeRate, .RowCount - 1, enmCol.TkaKakeRate).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.Cnter, .RowCount - 1, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

                    ' These two columns keep text content but are right-aligned.
                    .Cells(0, enmCol.BugyoTorisk, .RowCount - 1, enmCol.BugyoTorisk).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, enmCol.DaijinHjo, .RowCount - 1, enmCol.DaijinHjo).StyleName = C_STYLENAME_TEXT_RIGHT

                    'チェック欄
                    .Cells(0, enmCol.AutoDebitRequired, .RowCount - 1, enmCol.AutoDebitRequired).StyleName = C_STYLENAME_DELCHK

                    ' Each record becomes one row at the same index. Where a field is a flag or
                    ' kind, the raw value goes in one column and the name from MstDef.GetValListNm
                    ' with the matching MDL_M32_Main list goes in the next.
                    For intRowIdx As Integer = 0 To Me.m_tokskData.Count - 1
                        .Cells(intRowIdx, enmCol.Code).Text = Trim(Me.m_tokskData(intRowIdx).CD)
                        .Cells(intRowIdx, enmCol.Name1).Text = Trim(Me.m_tokskData(intRowIdx).NM1)
                        .Cells(intRowIdx, enmCol.Name2).Text = Trim(Me.m_tokskData(intRowIdx).NM2)
                        .Cells(intRowIdx, enmCol.KeisyoNm).Text = Trim(Me.m_tokskData(intRowIdx).KEISYO_NM)
                        .Cells(intRowIdx, enmCol.ShortName).Text = Trim(Me.m_tokskData(intRowIdx).RM)
                        .Cells(intRowIdx, enmCol.KanaName).Text = Trim(Me.m_tokskData(intRowIdx).KM)
                        ' GAIKOKU_FL is written without Trim, and the same value is the key for
                        ' the name lookup on the next line.
                        .Cells(intRowIdx, enmCol.ForeignFlag).Text = Me.m_tokskData(intRowIdx).GAIKOKU_FL
                        .Cells(intRowIdx, enmCol.ForeignFlagName).Text = MstDef.GetValListNm(MDL_M32_Main.m_listGaikokuFl, Me.m_tokskData(intRowIdx).GAIKOKU_FL)
                        .Cells(intRowIdx, enmCol.CurrencyCode).Text = Trim(Me.m_tokskData(intRowIdx).TUKA_CD)
                        .Cells(intRowIdx, enmCol.PostNo).Text = Trim(Me.m_tokskData(intRowIdx).POST_NO)
                        .Cells(intRowIdx, enmCol.Address1).Text = Trim(Me.m_tokskData(intRowIdx).ADR1)
                        .Cells(intRowIdx, enmCol.Address2).Text = Trim(Me.m_tokskData(intRowIdx).ADR2)
                        .Cells(intRowIdx, enmCol.Address3).Text = Trim(Me.m_tokskData(intRowIdx).ADR3)
                        .Cells(intRowIdx, enmCol.Address4).Text = Trim(Me.m_tokskData(intRowIdx).ADR4)
                        .Cells(intRowIdx, enmCol.TelNo).Text = Trim(Me.m_tokskData(intRowIdx).TELNO)
                        .Cells(intRowIdx, enmCol.FaxNumber).Text = Trim(Me.m_tokskData(intRowIdx).FAXNO)
                        .Cells(intRowIdx, enmCol.Mail).Text = Trim(Me.m_tokskData(intRowIdx).MAIL)
                        .Cells(intRowIdx, enmCol.Url).Text = Trim(Me.m_tokskData(intRowIdx).URL)
                        .Cells(intRowIdx, enmCol.Remarks).Text = Trim(Me.m_tokskData(intRowIdx).BIKOU)
                        .Cells(intRowIdx, enmCol.Remarks2).Text = Trim(Me.m_tokskData(intRowIdx).BIKOU2)
                        .Cells(intRowIdx, enmCol.Remarks3).Text = Trim(Me.m_tokskData(intRowIdx).BIKOU3)
                        .Cells(intRowIdx, enmCol.TokskKbn1).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_KBN1)
                        .Cells(intRowIdx, enmCol.TokskKbn2).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_KBN2)
                        .Cells(intRowIdx, enmCol.TokskKbn3).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_KBN3)
                        .Cells(intRowIdx, enmCol.TokskKbn4).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_KBN4)
                        .Cells(intRowIdx, enmCol.TokskKbn5).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_KBN5)
                        .Cells(intRowIdx, enmCol.BusinessCode).Text = Trim(Me.m_tokskData(intRowIdx).JIGYOU_CD)
                        .Cells(intRowIdx, enmCol.BusinessName).Text = Trim(Me.m_tokskData(intRowIdx).JIGYOU_RM)
                        .Cells(intRowIdx, enmCol.SpecialBannerCode1).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_BNR_CD1)
                        .Cells(intRowIdx, enmCol.SpecialBannerName1).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_BNR_NM1)
                        .Cells(intRowIdx, enmCol.SpecialBannerCode2).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_BNR_CD2)
                        .Cells(intRowIdx, enmCol.SpecialBannerName2).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_BNR_NM2)
                        .Cells(intRowIdx, enmCol.SpecialBannerCode3).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_BNR_CD3)
                        .Cells(intRowIdx, enmCol.SpecialBannerName3).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_BNR_NM3)
                        .Cells(intRowIdx, enmCol.SpecialBannerCode4).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_BNR_CD4)
                        .Cells(intRowIdx, enmCol.SpecialBannerName4).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_BNR_NM4)
                        .Cells(intRowIdx, enmCol.SpecialBannerCode5).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_BNR_CD5)
                        .Cells(intRowIdx, enmCol.SpecialBannerName5).Text = Trim(Me.m_tokskData(intRowIdx).TOKSK_BNR_NM5)
                        .Cells(intRowIdx, enmCol.SalesStaffCode).Text = Trim(Me.m_tokskData(intRowIdx).EIG_TNT_CD)
                        .Cells(intRowIdx, enmCol.SalesStaffName).Text = Trim(Me.m_tokskData(intRowIdx).EIG_TNT_RM)
                        .Cells(intRowIdx, enmCol.TokskSyubetu).Text = Me.m_tokskData(intRowIdx).TOKSK_SYUBETU
                        .Cells(intRowIdx, enmCol.TokskSyubetuNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTokskSyubetu, Me.m_tokskData(intRowIdx).TOKSK_SYUBETU)
                        .Cells(intRowIdx, enmCol.RegionCode).Text = Trim(Me.m_tokskData(intRowIdx).TIKU_CD)
                        .Cells(intRowIdx, enmCol.RegionName).Text = Trim(Me.m_tokskData(intRowIdx).TIKU_NM)
                        .Cells(intRowIdx, enmCol.ParentFlag).Text = Me.m_tokskData(intRowIdx).OYA_FL
                        .Cells(intRowIdx, enmCol.ParentFlagName).Text = MstDef.GetValListNm(MDL_M32_Main.m_listSeqSiyoKbn, Me.m_tokskData(intRowIdx).OYA_FL)
                        .Cells(intRowIdx, enmCol.SequenceCode).Text = Trim(Me.m_tokskData(intRowIdx).SEQSK_CD)
                        .Cells(intRowIdx, enmCol.NyukinGrpKbn).Text = Trim(Me.m_tokskData(intRowIdx).NYUKIN_GRP_KBN)

                        ' Value stores the field without converting it to a string, while the
                        ' other cells set Text.
                        .Cells(intRowIdx, enmCol.SimeType).Value = Me.m_tokskData(intRowIdx).SIME_TYPE
                        .Cells(intRowIdx, enmCol.KaisyuCdTudo).Text = Me.m_tokskData(intRowIdx).KAISYU_CD_TUDO.Trim
                        .Cells(intRowIdx, enmCol.KaisyuNmTudo).Text = Me.m_tokskData(intRowIdx).KAISYU_NM_TUDO.Trim

                        .Cells(intRowIdx, enmCol.SimeYmd1).Value = Me.m_tokskData(intRowIdx).SIME_YMD1
                        .Cells(intRowIdx, enmCol.CollectionCode1).Text = Me.m_tokskData(intRowIdx).KAISYU_CD1.Trim
                        .Cells(intRowIdx, enmCol.CollectionName1).Text = Me.m_tokskData(intRowIdx).KAISYU_NM1.Trim
                        .Cells(intRowIdx, enmCol.SimeYmd2).Value = Me.m_tokskData(intRowIdx).SIME_YMD2
                        .Cells(intRowIdx, enmCol.CollectionCode2).Text = Me.m_tokskData(intRowIdx).KAISYU_CD2.Trim
                        .Cells(intRowIdx, enmCol.CollectionName2).Text = Me.m_tokskData(intRowIdx).KAISYU_NM2.Trim
                        .Cells(intRowIdx, enmCol.SimeYmd3).Value = Me.m_tokskData(intRowIdx).SIME_YMD3
                        .Cells(intRowIdx, enmCol.CollectionCode3).Text = Me.m_tokskData(intRowIdx).KAISYU_CD3.Trim
                        .Cells(intRowIdx, enmCol.CollectionName3).Text = Me.m_tokskData(intRowIdx).KAISYU_NM3.Trim

                        .Cells(intRowIdx, enmCol.ChuketMd).Value = Me.m_tokskData(intRowIdx).CHUKET_MD
                        .Cells(intRowIdx, enmCol.ChuketKaisyuCd).Text = Me.m_tokskData(intRowIdx).CHUKET_KAISYU_CD.Trim
                        .Cells(intRowIdx, enmCol.ChuketKaisyuNm).Text = Me.m_tokskData(intRowIdx).CHUKET_KAISYU_NM.Trim

                        .Cells(intRowIdx, enmCol.HonketMd).Value = Me.m_tokskData(intRowIdx).HONKET_MD
                        .Cells(intRowIdx, enmCol.HonketKaisyuCd).Text = Me.m_tokskData(intRowIdx).HONKET_KAISYU_CD.Trim
                        .Cells(intRowIdx, enmCol.HonketKaisyuNm).Text = Me.m_tokskData(intRowIdx).HONKET_KAISYU_NM.Trim
                        ' CreateSimeTypeString is given the row index, not a value, so it must run
                        ' after the row's data is in place.
                        .Cells(intRowIdx, enmCol.SimeTypeNm).Text = CreateSimeTypeString(intRowIdx)

                        ' Day fields are trimmed before Com06_DayFmt formats them, which keeps
                        ' padding spaces out of the formatter.
                        .Cells(intRowIdx, enmCol.Ysn_t_day).Text = Com06.Com06_DayFmt(Trim(Me.m_tokskData(intRowIdx).YSN_T_DAY))
                        .Cells(intRowIdx, enmCol.BudgetTargetAmount).Value = Me.m_tokskData(intRowIdx).YSN_T_GAK
                        .Cells(intRowIdx, enmCol.Ysn_r_day).Text = Com06.Com06_DayFmt(Trim(Me.m_tokskData(intRowIdx).YSN_R_DAY))
                        .Cells(intRowIdx, enmCol.BudgetResultAmount).Value = Me.m_tokskData(intRowIdx).YSN_R_GAK
                        .Cells(intRowIdx, enmCol.TaxProcFl).Text = Me.m_tokskData(intRowIdx).TAX_PROC_FL
                        .Cells(intRowIdx, enmCol.TaxProcFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTaxProcFl, Me.m_tokskData(intRowIdx).TAX_PROC_FL)
                        .Cells(intRowIdx, enmCol.TaxRoundingFlag).Text = Me.m_tokskData(intRowIdx).TAX_HSU_FL
                        .Cells(intRowIdx, enmCol.TaxRoundingFlagName).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTaxHsuFl, Me.m_tokskData(intRowIdx).TAX_HSU_FL)
                        .Cells(intRowIdx, enmCol.ExchangeRoundingFlag).Text = Me.m_tokskData(intRowIdx).KNG_HSU_FL
                        .Cells(intRowIdx, enmCol.ExchangeRoundingFlagName).Text = MstDef.GetValListNm(MDL_M32_Main.m_listKngHsuFl, Me.m_tokskData(intRowIdx).KNG_HSU_FL)
                        .Cells(intRowIdx, enmCol.TkaSyurui).Text = Me.m_tokskData(intRowIdx).TKA_SYURUI
                        .Cells(intRowIdx, enmCol.TkaSyuruiNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTkaSyurui, Me.m_tokskData(intRowIdx).TKA_SYURUI)
                        .Cells(intRowIdx, enmCol.TkaKakeRate).Value = Me.m_tokskData(intRowIdx).TKA_KAKE_RATE
                        .Cells(intRowIdx, enmCol.Gotantou).Text = Trim(Me.m_tokskData(intRowIdx).GOTANTOU)
                        .Cells(intRowIdx, enmCol.DeliveryPrintFlag).Text = Me.m_tokskData(intRowIdx).NHN_PRN_FL
                        .Cells(intRowIdx, enmCol.DeliveryPrintFlagName).Text = MstDef.GetValListNm(MDL_M32_Main.m_listNhnPrnFl, Me.m_tokskData(intRowIdx).NHN_PRN_FL)
                        .Cells(intRowIdx, enmCol.InvoicePrintFlag).Text = Me.m_tokskData(intRowIdx).SEK_PRN_FL
                        .Cells(intRowIdx, enmCol.InvoicePrintFlagName).Text = MstDef.GetValListNm(MDL_M32_Main.m_listSekPrnFl, Me.m_tokskData(intRowIdx).SEK_PRN_FL)

                        .Cells(intRowIdx, enmCol.ForeignReceiptPrintFlagName).Text = MstDef.GetValListNm(MDL_M32_Main.m_listGaiJyuPrnFl, Me.m_tokskData(intRowIdx).GAI_JYU_PRN_FL)
                        .Cells(intRowIdx, enmCol.UnsouCd).Text = Trim(Me.m_tokskData(intRowIdx).UNSOU_CD)
                        .Cells(intRowIdx, enmCol.UnsouNm).Text = Trim(Me.m_tokskData(intRowIdx).UNSOU_NM)
                        .Cells(intRowIdx, enmCol.SoufuCd).Text = Trim(Me.m_tokskData(intRowIdx).SOUFU_CD)
                        .Cells(intRowIdx, enmCol.SoufuRm).Text = Trim(Me.m_tokskData(intRowIdx).SOUFU_RM)
                        .Cells(intRowIdx, enmCol.TesuuryoFl).Text = Me.m_tokskData(intRowIdx).TESUURYO_FL
                        .Cells(intRowIdx, enmCol.TesuuryoFlNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTesuuryoFl, Me.m_tokskData(intRowIdx).TESUURYO_FL)
                        .Cells(intRowIdx, enmCol.TegataSite).Value = Me.m_tokskData(intRowIdx).TEGATA_SITE
                        .Cells(intRowIdx, enmCol.AccountCode).Text = Trim(Me.m_tokskData(intRowIdx).KOZA_CD)
                        .Cells(intRowIdx, enmCol.AccountName).Text = Trim(Me.m_tokskData(intRowIdx).KOZA_NM)
                        .Cells(intRowIdx, enmCol.SousaiSirskCd).Text = Trim(Me.m_tokskData(intRowIdx).SOUSAI_SIRSK_CD)
                        .Cells(intRowIdx, enmCol.SousaiSirskRm).Text = Trim(Me.m_tokskData(intRowIdx).SOUSAI_SIRSK_RM)
                        .Cells(intRowIdx, enmCol.IraininNm).Text = Trim(Me.m_tokskData(intRowIdx).IRAININ_NM)
                        ' The check-box cell takes the field through Value, matching the DELCHK
                        ' style set on this column above.
                        .Cells(intRowIdx, enmCol.AutoDebitRequired).Value = Me.m_tokskData(intRowIdx).JIDO_HIKI_YOUHI
                        .Cells(intRowIdx, enmCol.JidoHikiKozaFl).Value = Me.m_tokskData(intRowIdx).JIDO_HIKI_KOZA_FL
                        .Cells(intRowIdx, enmCol.AutoDebitAccountFlagName).Text = MstDef.GetValListNm(MDL_M32_Main.m_listJidoHikiKozaFl, Me.m_tokskData(intRowIdx).JIDO_HIKI_KOZA_FL)
                        .Cells(intRowIdx, enmCol.JidoBankCd).Text = Me.m_tokskData(intRowIdx).JIDO_BANK_CD.Trim
                        .Cells(intRowIdx, enmCol.JidoBankNm).Text = Me.m_tokskData(intRowIdx).JIDO_BANK_NM.Trim
                        .Cells(intRowIdx, enmCol.JidoSitenCd).Text = Me.m_tokskData(intRowIdx).JIDO_SITEN_CD.Trim
                        .Cells(intRowIdx, enmCol.JidoSitenNm).Text = Me.m_tokskData(intRowIdx).JIDO_SITEN_NM.Trim
                        .Cells(intRowIdx, enmCol.JidoKozaSyu).Text = Me.m_tokskData(intRowIdx).JIDO_KOZA_SYU
                        .Cells(intRowIdx, enmCol.JidoKozaSyuNm).Text = MstDef.GetValListNm(MDL_M32_Main.m_listJidoKozaSyu, Me.m_tokskData(intRowIdx).JIDO_KOZA_SYU)
                        .Cells(intRowIdx, enmCol.JidoKozaNo).Text = Me.m_tokskData(intRowIdx).JIDO_KOZA_NO.Trim
                        .Cells(intRowIdx, enmCol.JidoMeigi).Text = Me.m_tokskData(intRowIdx).JIDO_MEIGI.Trim
                        .Cells(intRowIdx, enmCol.YayoiSlip).Text = Me.m_tokskData(intRowIdx).YAYOI_HJO
                        .Cells(intRowIdx, enmCol.BugyoTorisk).Text = Trim(Me.m_tokskData(intRowIdx).BUGYO_TORISK)
                        .Cells(intRowIdx, enmCol.DaijinHjo).Text = Me.m_tokskData(intRowIdx).DAIJIN_HJO
                        .Cells(intRowIdx, enmCol.UsageType).Text = Me.m_tokskData(intRowIdx).SIYO_KBN
                        .Cells(intRowIdx, enmCol.UsageTypeName).Text = MstDef.GetValListNm(MDL_M32_Main.m_listSiyoKbn, Me.m_tokskData(intRowIdx).SIYO_KBN)
                        ' The billing close text combines SEIQ_SIM_YMD with SEIQ_FL in
                        ' CreateSeiqSimString, so one column shows both.
                        .Cells(intRowIdx, enmCol.SeiqSimYmd).Text = CreateSeiqSimString(Me.m_tokskData(intRowIdx).SEIQ_SIM_YMD, Me.m_tokskData(intRowIdx).SEIQ_FL)
                        .Cells(intRowIdx, enmCol.BillingConfirmDate).Text = CreateSeiqKakuteiString(Me.m_tokskData(intRowIdx).SEIQ_KAKUTEI_YMD)
                        .Cells(intRowIdx, enmCol.RegisterDate).Text = Me.m_tokskData(intRowIdx).TRK_YMD
                        .Cells(intRowIdx, enmCol.MaintenanceDate).Text = Me.m_tokskData(intRowIdx).MNT_YMD
                        .Cells(intRowIdx, enmCol.Inpman).Text = Me.m_tokskData(intRowIdx).INPMAN
                        .Cells(intRowIdx, enmCol.Cnter).Value = Me.m_tokskData(intRowIdx).CNTER
                    Next

                    ' Locks are applied to every loaded row only after all rows are filled. A
                    ' failure exits with errmsg set, skipping the combo reload, SpdAddRow and the
                    ' mode change; Finally still re-enables the form.
                    If SetSpdCellLock(0, .RowCount - 1, errmsg) < 0 Then
                        Exit Try
                    End If
                End If
            End With

            '入金グループの区分一覧
            cboItiranNyukinGrpKbn.Items.Clear()
            ' The combo is cleared and then refilled. The return value is not checked, but any
            ' errmsg set here is still shown by Finally.
            FK04.FK04_SetCombo_NyukinGrp(True, errmsg, cboItiranNyukinGrpKbn)


            ' A negative result skips the cursor move and leaves the mode unchanged; Finally
            ' re-enables the form without a message unless errmsg was set.
            If SpdAddRow() < 0 Then
                Exit Try
            End If

            ' The current-name label shows the row that is active at this point, before the active
            ' cell is moved below.
            SetCurrentName(spdMaster.ActiveSheet.ActiveRowIndex)

            ' Showing the first unfrozen column at top-left resets the scroll position. The second
            ' call then moves the active cell to DelBtn with Nearest, so the view does not shift
            ' again.
            spdMaster.ActiveSheet.SetActiveCell(0, spdMaster.ActiveSheet.FrozenColumnCount)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

            spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' The editor and the explanation text both open on row 0's DelBtn, matching the active
            ' cell set just above.
            ShowEditor(0, enmCol.DelBtn)

            ShowSetumei(0, enmCol.DelBtn)

            '表示完了モードへ移行
            SubChangeMode(MyMode.ItiranInit)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            errmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Runs on every outcome and ends the disabled state that FncShowItiran began.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If errmsg <> "" Then
                MessageBox.Show(errmsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' bgKousinRet is True only after the check for the current target passes. When it is True,
    ''' Finally leaves the form disabled with the progress animation running while bgWorkerKousin
    ''' works.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim errmsg As String = ""
        Dim bgKousinRet As Boolean = False

        Try
            HideEditor(True)

            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' Values other than Itiran and DetailTarget skip both checks and go straight to the
            ' update.
            Select Case Me.m_curTaisyo
                Case enmTaisyo.Itiran
                    ' A failed check exits before bgKousinRet is set, so Finally re-enables the
                    ' form and the user can correct the input.
                    If FncErrCheckItiran() < 0 Then
                        Exit Try
                    End If
                Case enmTaisyo.DetailTarget
                    If FncErrCheckKobetu() < 0 Then
                        Exit Try
                    End If
            End Select

            ' Set immediately before the worker starts, so every earlier exit path restores the
            ' form.
            bgKousinRet = True

            Me.bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            errmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Only a run that never reached the worker start restores the form here.
            If bgKousinRet = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

End Class
