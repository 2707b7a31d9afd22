' Loads a filtered list of records into the spdMaster sheet and handles the F5, F6 and F8 keys for
' the list panel (Itiran) and the detail panel (Kobetu). bgWorkerHyoji_DoWork fills the shared
' condition object MDL_M42_Main.m_clsSirsk.m_Joken from the search controls, calls GetSirsk to
' fill m_sirskData, and passes the status code on through e.Result.
' bgWorkerHyoji_RunWorkerCompleted then reads m_sirskData into the sheet, applies cell styles and
' locks, and restores the form, so m_sirskData is the hand-off between the two handlers.
' SubF5Syori runs a check for the current panel and starts bgWorkerKousin. SubF6Syori clears the
' current panel after a confirmation, and SubF8Syori switches between the two panels.
Option Strict On
Option Explicit On

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "フォーム独自定数定義"

    ''' <summary>
    ''' Runs on the worker thread and only builds the condition and fetches rows; the sheet is
    ''' filled later by RunWorkerCompleted. Only the trimming of txtJoken is marshalled to the UI
    ''' thread through Invoke; the other control values are read directly.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strErrMsg As String = ""

        Try

            ' Starting at -255 means any exception thrown before GetSirsk returns leaves a
            ' negative result, which RunWorkerCompleted treats as failure.
            e.Result = -255

            Dim intRtn As Integer = -255

            With MDL_M42_Main.m_clsSirsk.m_Joken
                ' The += steps below add onto whatever Initialize leaves in SimeType and
                ' TaxProcKbn, so Initialize must run before them.
                Call .Initialize()

                ' SimeType is a bit mask: the boxes add 1, 2 and 4. Starting from 0, checking
                ' chkFindSimeTuki and chkFindSimeTudo gives 1 + 4 = 5, and all three give 7.
                If chkFindSimeTuki.Checked Then .SimeType += 1
                If chkFindSimeSyu.Checked Then .SimeType += 2
                If chkFindSimeTudo.Checked Then .SimeType += 4

                ' TaxProcKbn is also a bit mask, with the values 2, 4, 1 and 16 (8 is not used by
                ' these boxes). Starting from 0, chkFindTaxProcSoto plus chkFindTaxProcNasi gives
                ' 2 + 16 = 18.
                If chkFindTaxProcSoto.Checked Then .TaxProcKbn += 2
                If chkFindTaxProcUti.Checked Then .TaxProcKbn += 4
                If chkFindTaxProcIkkatu.Checked Then .TaxProcKbn += 1
                If chkFindTaxProcNasi.Checked Then .TaxProcKbn += 16

                ' Both boxes checked gives All, and a single checked box gives its own value. With
                ' neither box checked, GaikokuFl keeps the value Initialize gave it.
                If chkFindGakikokuUti.Checked And chkFindGakikokuSoto.Checked Then
                    .GaikokuFl = CLS_M42_Sirsk.enmFindGaikokuFl.All
                ElseIf chkFindGakikokuUti.Checked Then
                    .GaikokuFl = CLS_M42_Sirsk.enmFindGaikokuFl.Uti
                ElseIf chkFindGakikokuSoto.Checked Then
                    .GaikokuFl = CLS_M42_Sirsk.enmFindGaikokuFl.Soto
                End If

                ' These text values are copied as typed, untrimmed; only the address condition is
                ' trimmed.
                .SihskCd = txtFindSihskCd.Text
                .SimeYmd_Any = txtFindSimebi.Text
                .Adr_Like = txtFindAdr.Text.Trim
                .SirskBnrCd1 = txtFindSirskBnrCd1.Text
                .SirskBnrCd2 = txtFindSirskBnrCd2.Text
                .SirskBnrCd3 = txtFindSirskBnrCd3.Text
                .SirskBnrCd4 = txtFindSirskBnrCd4.Text
                .SirskBnrCd5 = txtFindSirskBnrCd5.Text
                .TikuCd = txtFindTikuCd.Text
                ' JigyouCd is set only when the selected item's Tag, once trimmed, is not empty;
                ' otherwise it keeps the value from Initialize.
                If CType(cboItiranJigyou.SelectedItem.Tag, String).Trim <> "" Then
                    .JigyouCd = CType(cboItiranJigyou.SelectedItem.Tag, String)
                End If

                '検索キー入力欄
                Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub() txtJoken.Text = Trim(txtJoken.Text)))
                ' An empty key adds no key condition. Otherwise exactly one of Cd_Like, Km_Like or
                ' Nm_Like is set: radSearchCd takes precedence, then radSearchKm, and Nm_Like is
                ' used when neither is checked.
                If txtJoken.Text <> "" Then
                    If radSearchCd.Checked = True Then
                        .Cd_Like = txtJoken.Text
                    ElseIf radSearchKm.Checked = True Then
                        .Km_Like = txtJoken.Text
                    Else
                        .Nm_Like = txtJoken.Text
                    End If
                End If

            End With

            ' The return value from GetSirsk becomes the worker result, so a negative return from
            ' GetSirsk sends RunWorkerCompleted down its failure branch. Any message GetSirsk
            ' leaves in strErrMsg is shown by the Finally block.
            intRtn = MDL_M42_Main.m_clsSirsk.GetSirsk(m_sirskData, strErrMsg)
            e.Result = intRtn

        Catch ex As Exception
            ' Frame 0 of a trace built inside the Catch is this method, so the message holds the
            ' exception text, the declaring type and the method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The message is shown here, inside DoWork, before RunWorkerCompleted runs.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' No progress is reported, so this handler has nothing to do.
    ''' </summary>
    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork. It reads the result code and m_sirskData, and in every
    ''' path the Finally block re-enables the form and stops the progress animation.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try
            'e.Resultに処理結果が入っている
            If CInt(e.Result) < 0 Then
                ' On failure the mode switches to InitErr and FK01_FncToTopGamenEx is called with
                ' this form's handle. The Exit Sub still runs the Finally block, which restores
                ' the form.
                Call SubChangeMode(MyMode.InitErr)
                Call FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                Exit Sub
            End If
            With Me.spdMaster.ActiveSheet

                ' With zero rows, the styling and fill steps are skipped, but SpdAddRow and the
                ' cursor moves below still run.
                .RowCount = m_sirskData.Count

                If .RowCount <> 0 Then
                    ' The delete-check style covers only the DelBtn column, across every fetched
                    ' row.
                    .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                    ' The text style covers enmCol.Cd through the last column. The integer and
                    ' right-aligned styles below must come after it, or this range would overwrite
                    ' them.
                    .Cells(0, enmCol.Cd, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                    ' These four columns take integer values; the loop below sets them through
                    ' Value rather than Text.
                    .Cells(0, enmCol.TegataSite, .RowCount - 1, enmCol.TegataSite).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.TkaKakeRate, .RowCount - 1, enmCol.TkaKakeRate).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.Cnter, .RowCount - 1, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, enmCol.FbTesuryo, .RowCount - 1, enmCol.FbTesuryo).StyleName = C_STYLENAME_INTEGER

                    ' These two columns keep text content but align it to the right.
                    .Cells(0, enmCol.BugyoTorisk, .RowCount - 1, enmCol.BugyoTorisk).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, enmCol.DaijinHjo, .RowCount - 1, enmCol.DaijinHjo).StyleName = C_STYLENAME_TEXT_RIGHT

                    Dim intRow As Integer = 0
                    ' Record i goes to sheet row i. The Trim function used here returns an empty
                    ' string for a Nothing field.
                    For intRow = 0 To m_sirskData.Count - 1

                        .Cells(intRow, enmCol.Cd).Text = Trim(m_sirskData(intRow).CD)
                        .Cells(intRow, enmCol.Nm1).Text = Trim(m_sirskData(intRow).NM1)
                        .Cells(intRow, enmCol.Nm2).Text = Trim(m_sirskData(intRow).NM2)
                        .Cells(intRow, enmCol.KeisyoNm).Text = Trim(m_sirskData(intRow).KEISYO_NM)
                        .Cells(intRow, enmCol.Rm).Text = Trim(m_sirskData(intRow).RM)
                        .Cells(intRow, enmCol.Km).Text = Trim(m_sirskData(intRow).KM)
                        ' Coded values go in pairs: the raw number in one column, and in the
                        ' ...Nm column the name looked up by GetValListNm in the matching list.
                        .Cells(intRow, enmCol.GaikokuFl).Text = CStr(m_sirskData(intRow).GAIKOKU_FL)
                        .Cells(intRow, enmCol.GaikokuFlNm).Text = GetValListNm(m_listGaikokuFl, CInt(m_sirskData(intRow).GAIKOKU_FL))
                        .Cells(intRow, enmCol.TukaCd).Text = Trim(m_sirskData(intRow).TUKA_CD)

                        .Cells(intRow, enmCol.PostNo).Text = Trim(m_sirskData(intRow).POST_NO)
                        .Cells(intRow, enmCol.Adr1).Text = Trim(m_sirskData(intRow).ADR1)
                        .Cells(intRow, enmCol.Adr2).Text = Trim(m_sirskData(intRow).ADR2)
                        .Cells(intRow, enmCol.Adr3).Text = Trim(m_sirskData(intRow).ADR3)
                        .Cells(intRow, enmCol.Adr4).Text = Trim(m_sirskData(intRow).ADR4)
                        .Cells(intRow, enmCol.Telno).Text = Trim(m_sirskData(intRow).TELNO)
                        .Cells(intRow, enmCol.Faxno).Text = Trim(m_sirskData(intRow).FAXNO)
                        .Cells(intRow, enmCol.Mail).Text = Trim(m_sirskData(intRow).MAIL)
                        .Cells(intRow, enmCol.Url).Text = Trim(m_sirskData(intRow).URL)
                        .Cells(intRow, enmCol.Bikou).Text = Trim(m_sirskData(intRow).BIKOU)
                        .Cells(intRow, enmCol.Bikou2).Text = Trim(m_sirskData(intRow).BIKOU2)
                        .Cells(intRow, enmCol.Bikou3).Text = Trim(m_sirskData(intRow).BIKOU3)

                        .Cells(intRow, enmCol.SirskKbn1).Text = Trim(m_sirskData(intRow).SIRSK_KBN1)
                        .Cells(intRow, enmCol.SirskKbn2).Text = Trim(m_sirskData(intRow).SIRSK_KBN2)
                        .Cells(intRow, enmCol.SirskKbn3).Text = Trim(m_sirskData(intRow).SIRSK_KBN3)
                        .Cells(intRow, enmCol.SirskKbn4).Text = Trim(m_sirskData(intRow).SIRSK_KBN4)
                        .Cells(intRow, enmCol.SirskKbn5).Text = Trim(m_sirskData(intRow).SIRSK_KBN5)

                        .Cells(intRow, enmCol.JigyouCd).Text = Trim(m_sirskData(intRow).JIGYOU_CD)
                        .Cells(intRow, enmCol.JigyouRm).Text = Trim(m_sirskData(intRow).JIGYOU_RM)
                        .Cells(intRow, enmCol.SirskBnrCd1).Text = Trim(m_sirskData(intRow).SIRSK_BNR_CD1)
                        .Cells(intRow, enmCol.SirskBnrNm1).Text = Trim(m_sirskData(intRow).SIRSK_BNR_NM1)
                        .Cells(intRow, enmCol.SirskBnrCd2).Text = Trim(m_sirskData(intRow).SIRSK_BNR_CD2)
                        .Cells(intRow, enmCol.SirskBnrNm2).Text = Trim(m_sirskData(intRow).SIRSK_BNR_NM2)
                        .Cells(intRow, enmCol.SirskBnrCd3).Text = Trim(m_sirskData(intRow).SIRSK_BNR_CD3)
                        .Cells(intRow, enmCol.SirskBnrNm3).Text = Trim(m_sirskData(intRow).SIRSK_BNR_NM3)
                        .Cells(intRow, enmCol.SirskBnrCd4).Text = Trim(m_sirskData(intRow).SIRSK_BNR_CD4)
                        .Cells(intRow, enmCol.SirskBnrNm4).Text = Trim(m_sirskData(intRow).SIRSK_BNR_NM4)
                        .Cells(intRow, enmCol.SirskBnrCd5).Text = Trim(m_sirskData(intRow).SIRSK_BNR_CD5)
                        .Cells(intRow, enmCol.SirskBnrNm5).Text = Trim(m_sirskData(intRow).SIRSK_BNR_NM5)
                        .Cells(intRow, enmCol.EigTntCd).Text = Trim(m_sirskData(intRow).EIG_TNT_CD)
                        .Cells(intRow, enmCol.EigTntRm).Text = Trim(m_sirskData(intRow).EIG_TNT_RM)

                        .Cells(intRow, enmCol.SirskSyubetu).Text = CStr(m_sirskData(intRow).SIRSK_SYUBETU)
                        .Cells(intRow, enmCol.SirskSyubetuNm).Text = GetValListNm(m_listSirskSyubetu, CInt(m_sirskData(intRow).SIRSK_SYUBETU))

                        .Cells(intRow, enmCol.TikuCd).Text = Trim(m_sirskData(intRow).TIKU_CD)
                        .Cells(intRow, enmCol.TikuNm).Text = Trim(m_sirskData(intRow).TIKU_NM)

                        .Cells(intRow, enmCol.OyaFl).Text = CStr(m_sirskData(intRow).OYA_FL)

                        ' The name for OYA_FL is looked up in m_listSihSiyoKbn, so its codes are
                        ' matched against that list.
                        .Cells(intRow, enmCol.OyaFlNm).Text = GetValListNm(m_listSihSiyoKbn, CInt(m_sirskData(intRow).OYA_FL))
                        .Cells(intRow, enmCol.SihskCd).Text = Trim(m_sirskData(intRow).SIHSK_CD)

                        ' SimeType is stored as its raw mask value; its readable text goes into
                        ' SimeTypeNm further down.
                        .Cells(intRow, enmCol.SimeType).Value = m_sirskData(intRow).SIME_TYPE
                        '20170516
                        '締日区分の分解
                        .Cells(intRow, enmCol.KaisyuCdTudo).Text = m_sirskData(intRow).KAISYU_CD_TUDO.Trim
                        ' These fields use the String.Trim method rather than the Trim function,
                        ' so each one must be a non-Nothing string. A Nothing value throws, and
                        ' the Catch block reports it.
                        .Cells(intRow, enmCol.KaisyuNmTudo).Text = m_sirskData(intRow).KAISYU_NM_TUDO.Trim

                        ' Each of the three SimeYmd slots is filled as a value, paired with its
                        ' KAISYU code and name as text.
                        .Cells(intRow, enmCol.SimeYmd1).Value = m_sirskData(intRow).SIME_YMD1
                        .Cells(intRow, enmCol.KaisyuCd1).Text = m_sirskData(intRow).KAISYU_CD1.Trim
                        .Cells(intRow, enmCol.KaisyuNm1).Text = m_sirskData(intRow).KAISYU_NM1.Trim

                        .Cells(intRow, enmCol.SimeYmd2).Value = m_sirskData(intRow).SIME_YMD2
                        .Cells(intRow, enmCol.KaisyuCd2).Text = m_sirskData(intRow).KAISYU_CD2.Trim
                        .Cells(intRow, enmCol.KaisyuNm2).Text = m_sirskData(intRow).KAISYU_NM2.Trim

                        .Cells(intRow, enmCol.SimeYmd3).Value = m_sirskData(intRow).SIME_YMD3
                        .Cells(intRow, enmCol.KaisyuCd3).Text = m_sirskData(intRow).KAISYU_CD3.Trim
                        .Cells(intRow, enmCol.KaisyuNm3).Text = m_sirskData(intRow).KAISYU_NM3.Trim

                        ' CreateSimeTypeString receives only the row index. It is called after
                        ' this row's SimeType, SimeYmd and Kaisyu cells have been set.
                        .Cells(intRow, enmCol.SimeTypeNm).Text = Me.CreateSimeTypeString(intRow)

                        .Cells(intRow, enmCol.TaxProcFl).Text = CStr(m_sirskData(intRow).TAX_PROC_FL)
                        .Cells(intRow, enmCol.TaxProcFlNm).Text = GetValListNm(m_listTaxProcFl, CInt(m_sirskData(intRow).TAX_PROC_FL))

                        .Cells(intRow, enmCol.TaxHsuFl).Text = CStr(m_sirskData(intRow).TAX_HSU_FL)
                        .Cells(intRow, enmCol.TaxHsuFlNm).Text = GetValListNm(m_listTaxHsuFl, CInt(m_sirskData(intRow).TAX_HSU_FL))

                        .Cells(intRow, enmCol.KngHsuFl).Text = CStr(m_sirskData(intRow).KNG_HSU_FL)
                        .Cells(intRow, enmCol.KngHsuFlNm).Text = GetValListNm(m_listKngHsuFL, CInt(m_sirskData(intRow).KNG_HSU_FL))

                        .Cells(intRow, enmCol.TkaSyurui).Text = CStr(m_sirskData(intRow).TKA_SYURUI)
                        .Cells(intRow, enmCol.TkaSyuruiNm).Text = GetValListNm(m_listTkaSyurui, CInt(m_sirskData(intRow).TKA_SYURUI))

                        ' The rate is set as a value so that the integer style applied above
                        ' formats it.
                        .Cells(intRow, enmCol.TkaKakeRate).Value = m_sirskData(intRow).TKA_KAKE_RATE
                        .Cells(intRow, enmCol.Gotantou).Text = Trim(m_sirskData(intRow).GOTANTOU)

                        .Cells(intRow, enmCol.TesuuryoFl).Text = CStr(m_sirskData(intRow).TESUURYO_FL)
                        .Cells(intRow, enmCol.TesuuryoFlNm).Text = GetValListNm(m_listTesuuryoFl, CInt(m_sirskData(intRow).TESUURYO_FL))

                        .Cells(intRow, enmCol.TegataSite).Value = m_sirskData(intRow).TEGATA_SITE
                        .Cells(intRow, enmCol.KozaCd).Text = Trim(m_sirskData(intRow).KOZA_CD)
                        .Cells(intRow, enmCol.KozaNm).Text = Trim(m_sirskData(intRow).KOZA_NM)


                        .Cells(intRow, enmCol.SousaiTokskCd).Text = Trim(m_sirskData(intRow).SOUSAI_TOKSK_CD)
                        .Cells(intRow, enmCol.SousaiTokskRm).Text = Trim(m_sirskData(intRow).SOUSAI_TOKSK_RM)
                        ' YAYOI_HJO and DAIJIN_HJO are copied without trimming, unlike most text
                        ' fields.
                        .Cells(intRow, enmCol.YayoiHjo).Text = m_sirskData(intRow).YAYOI_HJO
                        .Cells(intRow, enmCol.BugyoTorisk).Text = Trim(m_sirskData(intRow).BUGYO_TORISK)
                        .Cells(intRow, enmCol.DaijinHjo).Text = m_sirskData(intRow).DAIJIN_HJO

                        .Cells(intRow, enmCol.SiyoKbn).Text = CStr(m_sirskData(intRow).SIYO_KBN)
                        .Cells(intRow, enmCol.SiyoKbnNm).Text = GetValListNm(m_listSiyoKbn, CInt(m_sirskData(intRow).SIYO_KBN))

                        .Cells(intRow, enmCol.FbFl).Text = CStr(m_sirskData(intRow).FB_FL)
                        .Cells(intRow, enmCol.FbFlNm).Text = GetValListNm(m_listFbFl, CInt(m_sirskData(intRow).FB_FL))

                        .Cells(intRow, enmCol.FbBankCd).Text = Trim(m_sirskData(intRow).FB_BANK_CD)
                        .Cells(intRow, enmCol.FbBankNm).Text = Trim(m_sirskData(intRow).FB_BANK_NM)
                        .Cells(intRow, enmCol.FbBankKn).Text = Trim(m_sirskData(intRow).FB_BANK_KN)
                        .Cells(intRow, enmCol.FbSitenCd).Text = Trim(m_sirskData(intRow).FB_SITEN_CD)
                        .Cells(intRow, enmCol.FbSitenNm).Text = Trim(m_sirskData(intRow).FB_SITEN_NM)
                        .Cells(intRow, enmCol.FbSitenKn).Text = Trim(m_sirskData(intRow).FB_SITEN_KN)
                        .Cells(intRow, enmCol.FbKozaNo).Text = Trim(m_sirskData(intRow).FB_KOZA_NO)

                        .Cells(intRow, enmCol.FbKozaSyu).Text = CStr(m_sirskData(intRow).FB_KOZA_SYU)
                        .Cells(intRow, enmCol.FbKozaSyuNm).Text = GetValListNm(m_listFbKozaSyu, CInt(m_sirskData(intRow).FB_KOZA_SYU))

                        .Cells(intRow, enmCol.FbKozaKn).Text = Trim(m_sirskData(intRow).FB_KOZA_KN)

                        .Cells(intRow, enmCol.FbTakoFl).Text = CStr(m_sirskData(intRow).FB_TAKO_FL)
                        .Cells(intRow, enmCol.FbTakoFlNm).Text = GetValListNm(m_listFbTakoFl, CInt(m_sirskData(intRow).FB_TAKO_FL))

                        .Cells(intRow, enmCol.FbTesuryoFl).Text = CStr(m_sirskData(intRow).FB_TESURYO_FL)
                        .Cells(intRow, enmCol.FbTesuryoFlNm).Text = GetValListNm(m_listFbTesuryoFl, CInt(m_sirskData(intRow).FB_TESURYO_FL))

                        ' Unlike the other integer-styled columns, this Value is given as a string
                        ' produced by CStr.
                        .Cells(intRow, enmCol.FbTesuryo).Value = CStr(m_sirskData(intRow).FB_TESURYO)
                        .Cells(intRow, enmCol.FbFuriHouFl).Text = CStr(m_sirskData(intRow).FB_FURI_HOU_FL)
                        .Cells(intRow, enmCol.FbFuriHouFlNm).Text = GetValListNm(m_listFbFuriHouFl, CInt(m_sirskData(intRow).FB_FURI_HOU_FL))


                        ' The display text comes from the date and the flag together, through
                        ' CreateSeiqSimString.
                        .Cells(intRow, enmCol.ShaSimYmd).Text = Me.CreateSeiqSimString(m_sirskData(intRow).SHA_SIM_YMD, m_sirskData(intRow).SHA_FL)

                        ' The registration date, maintenance date and operator are copied as they
                        ' are, without trimming.
                        .Cells(intRow, enmCol.TrkYmd).Text = m_sirskData(intRow).TRK_YMD
                        .Cells(intRow, enmCol.MntYmd).Text = m_sirskData(intRow).MNT_YMD
                        .Cells(intRow, enmCol.Inpman).Text = m_sirskData(intRow).INPMAN
                        .Cells(intRow, enmCol.Cnter).Value = m_sirskData(intRow).CNTER

                    Next
                    ' Locks cells for rows 0 to RowCount - 1. A negative return ends the method
                    ' early, skipping SpdAddRow, the cursor moves and the mode change; only the
                    ' Finally block runs.
                    If SetSpdCellLock(0, .RowCount - 1, strErrMsg) < 0 Then
                        Exit Sub
                    End If

                End If
            End With
            ' The added row follows the fetched rows, and it is added even when the search
            ' returned nothing.
            If SpdAddRow() < 0 Then Exit Sub

            ' The Finally block repeats these three steps, so on success they run twice.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Call Ani_ProgressRev1.EndDsp()
            With spdMaster.ActiveSheet
                ' Uses the active row as it stands before the active cell is moved to row 0 below.
                Call Me.SetCurrentName(.ActiveRowIndex)
            End With
            ' Scrolling to the top-left first resets the horizontal position, so the later move to
            ' enmCol.DelBtn shows row 0 from the left edge.
            Me.spdMaster.ActiveSheet.SetActiveCell(0, spdMaster.ActiveSheet.FrozenColumnCount)
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)    'タイトル行にカレントを移動
            Call Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)     'カーソルをアクティブにする



            ' Nearest scrolls only as far as needed to bring row 0, DelBtn into view after the
            ' reset above.
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' The editor opens on the check column of the first row, and ShowSetumei then shows
            ' the text for that same cell.
            Call ShowEditor(0, enmCol.DelBtn)

            Call Me.ShowSetumei(0, enmCol.DelBtn)
            ' The mode switches to ItiranInit last, after the sheet and the cursor are ready.
            Call Me.SubChangeMode(MyMode.ItiranInit)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Runs on every path, including the InitErr exit and the early exit after
            ' SetSpdCellLock.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Call Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Validates the current panel, then starts bgWorkerKousin. The form is disabled and the
    ''' animation is started before the check runs.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = ""
        Dim blnRun As Boolean = False

        Try
            ' The editor is closed before validation, so the check reads the committed cell
            ' values.
            Call Me.HideEditor(True)

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Call Ani_ProgressRev1.StartDsp()

            ' A failed check exits with blnRun still False, so Finally restores the form. Any
            ' m_curTaisyo other than Itiran or Kobetu skips the check and starts the worker.
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    If FncErrCheckItiran() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Kobetu
                    If FncErrCheckKobetu() < 0 Then
                        Exit Sub
                    End If
            End Select

            ' blnRun is set just before the worker starts. Once it is True, Finally leaves the
            ' form disabled and the animation running.
            blnRun = True
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnRun = False Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Call Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Clears the current panel. The Yes/No confirmation appears only while btnF5 is enabled, and
    ''' its default button is Yes.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        Dim strErrMsg As String = ""

        Try

            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    Call Me.HideEditor(True)
                    ' Answering No reopens the editor at the last current cell, or at row 0, Cd
                    ' when m_curRow is negative, and leaves the rows untouched.
                    If btnF5.Enabled = True AndAlso MessageBox.Show("表示内容を破棄してよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                        If m_curRow < 0 Then
                            Call ShowEditor(0, enmCol.Cd)
                        Else
                            Call ShowEditor(m_curRow, m_curCol)
                        End If
                        Exit Sub
                    End If
                    ' Setting RowCount to 0 drops every row. SpdAddRow then adds the blank entry
                    ' row, and its return value is not checked here.
                    Me.spdMaster.ActiveSheet.RowCount = 0
                    Call SpdAddRow()
                    ' The active cell first moves to the column after the frozen ones and is
                    ' shown, then moves to enmCol.DelBtn. This brings the scrolled area back before
                    ' the check column is activated.
                    Me.spdMaster.ActiveSheet.SetActiveCell(0, Me.spdMaster.ActiveSheet.FrozenColumnCount + 1)     'カーソルをアクティブにする
                    Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                    ' The second SetActiveCell puts the cursor on the check column of row 0, where
                    ' the editor is opened next.
                    Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)     'カーソルをアクティブにする
                    Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                    Call ShowEditor(0, enmCol.DelBtn)
                    ' The label, the current name and the search key are cleared, and focus goes
                    ' to txtJoken for the next search.
                    Me.lblSetumei.Text = ""
                    Me.lblCurrentName.Text = ""
                    Me.txtJoken.Text = ""
                    Me.ActiveControl = Me.txtJoken
                    Call SubChangeMode(MyMode.ItiranInit)

                Case enmTaisyo.Kobetu
                    ' Answering No moves focus to txtNm1 and keeps the detail panel as it is. Yes,
                    ' or a disabled btnF5, re-initialises the controls and focuses txtCd.
                    If btnF5.Enabled = True AndAlso MessageBox.Show("表示内容を破棄してよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                        Me.ActiveControl = Me.txtNm1
                        Exit Sub
                    End If
                    Call Me.KobetuInitContorl()
                    Me.ActiveControl = Me.txtCd
                    Call SubChangeMode(MyMode.KobetuInit)
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Runs even though this method never disables the form, so the form always ends up
            ' enabled with the default cursor.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Call Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F7 does nothing on this form.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

    End Sub

    ''' <summary>
    ''' Switches between the list panel and the detail panel. The discard confirmation appears only
    ''' while btnF5 is enabled, and its default button is No.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

        Dim strErrMsg As String = ""

        Try

            ' On No, focus goes back to where it was: the active sheet cell in the list, or txtCd
            ' in the detail panel when txtCd is editable, else txtNm1.
            If btnF5.Enabled = True AndAlso MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                Select Case m_curTaisyo
                    Case enmTaisyo.Itiran
                        Call Me.ShowEditor(Me.spdMaster.ActiveSheet.ActiveRowIndex, Me.spdMaster.ActiveSheet.ActiveColumnIndex)
                    Case enmTaisyo.Kobetu
                        If Me.txtCd.ReadOnly = False Then
                            Me.ActiveControl = Me.txtCd
                        Else
                            Me.ActiveControl = Me.txtNm1
                        End If
                End Select
                Exit Sub
            End If

            Select Case m_curTaisyo
                Case enmTaisyo.Itiran

                    Call Me.HideEditor(True)
                    ' m_curRow must lie within 0 to RowCount - 1 to open that row's code. A
                    ' negative or out-of-range row opens the detail panel with an empty code.
                    If Me.spdMaster.ActiveSheet.RowCount > Me.m_curRow And Me.m_curRow >= 0 Then

                        ' Writes the code to the operation log before the detail panel is shown.
                        FK01.FK01_WriteOpeLog("個別表示", "仕入先コード: " & SpdComm.GetCellValue_String(Me.spdMaster.ActiveSheet, Me.m_curRow, enmCol.Cd))

                        Call ShowKobetuPanel(SpdComm.GetCellValue_String(Me.spdMaster.ActiveSheet, Me.m_curRow, enmCol.Cd))
                    Else
                        Call ShowKobetuPanel("")
                    End If
                ' Any panel other than Itiran returns to the list.
                Case Else

                    Call Me.ShowItiranPanel()
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Restores the form and stops the animation on every path, including the early exit
            ' after the No answer.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Call Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
