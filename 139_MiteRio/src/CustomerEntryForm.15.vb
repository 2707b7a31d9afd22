' Loads the settings of the record identified by a given code (billing, closing, collection,
' invoice and auto-debit items) either into the form's edit controls or into one row of spdMaster,
' and locks or unlocks those same controls according to a Boolean flag. A helper clears the
' Modified flag of the editor controls under pnlKobetuBody, and three functions build status text
' for display. ReadOyaIzonKoumoku writes fixed spdMaster columns that CreateSimeTypeString later
' reads back, so the column numbers in the two must stay in step. SetStatusOyaIzonKoumoku reads
' which closing radio is checked, so the radios should be set before it runs.
Option Explicit On

Imports MiteRio.MstDef
Imports MiteRio.MDL_M32_Main
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 on success and -255 on any failure. When GetOneToksk returns True, Exit Try jumps
    ''' straight to Finally, so the result stays -255 with whatever message that call left in
    ''' PO_ErrMsg. An exception also leaves -255, and its message is returned through PO_ErrMsg
    ''' rather than shown here, so the caller must check the result.
    ''' </summary>
    Private Function ReadOyaIzonKoumoku(PI_OyaCd As String, PI_SpdRowNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ReadOyaIzonKoumoku = -255 '戻り値初期化

        Try
            ' Disables the form and shows the wait cursor while the lookup runs; Finally restores
            ' both on success, failure or exception.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim MstToksk As New CLS_M32_Toksk(FK01.gcnnMain)
            ' A True result is treated as failure and skips all control or grid updates.
            If MstToksk.GetOneToksk(PI_OyaCd, PO_ErrMsg, MstDef.defFindSiyoKbn.All) Then Exit Try

            ' -1 means load into the edit controls; any other value is used directly as a row
            ' index of spdMaster.ActiveSheet.
            If PI_SpdRowNo = -1 Then

                With MstToksk.OyaData

                    '入金関連
                    FK04.FK04_GetComboSelectIndex(cboNyukinGrpKbn, .NYUKIN_GRP_KBN, True, 0, 1)

                    '締め関連
                    If .SIME_TYPE = 0 Then
                        ' SIME_TYPE 0 checks radSimeTuki and genmSimeType.Syu checks radSimeSyu;
                        ' any other value checks radSimeTudo. AllCollectorCodeBox is filled only
                        ' in that last case and otherwise keeps its previous contents.
                        radSimeTuki.Checked = True
                    ElseIf .SIME_TYPE = FKDef.genmSimeType.Syu Then
                        radSimeSyu.Checked = True
                    Else
                        radSimeTudo.Checked = True
                        AllCollectorCodeBox.Text = .KAISYU_CD_TUDO
                        AllCollectorCodeBox.m_Rm = .KAISYU_NM_TUDO
                    End If
                    ' Numeric closing days are turned into strings with CStr so
                    ' FK04_GetComboSelectIndex can match them against combo items.
                    FK04.FK04_GetComboSelectIndex(cboSimeYmd1, CStr(.SIME_YMD1), True, 0, 1)
                    txtKaisyuCd1.Text = .KAISYU_CD1
                    txtKaisyuCd1.m_Rm = .KAISYU_NM1
                    FK04.FK04_GetComboSelectIndex(cboSimeYmd2, CStr(.SIME_YMD2), True, 0, 1)
                    txtKaisyuCd2.Text = .KAISYU_CD2
                    txtKaisyuCd2.m_Rm = .KAISYU_NM2
                    FK04.FK04_GetComboSelectIndex(cboSimeYmd3, CStr(.SIME_YMD3), True, 0, 1)
                    txtKaisyuCd3.Text = .KAISYU_CD3
                    txtKaisyuCd3.m_Rm = .KAISYU_NM3
                    ' The four-character value is split in two: Left takes the first two
                    ' characters for the M combo and Right the last two for the D combo, e.g.
                    ' "0315" gives "03" and "15".
                    FK04.FK04_GetComboSelectIndex(cboChuketM, Microsoft.VisualBasic.Left(.CHUKET_MD, 2), True, 0, 1)
                    FK04.FK04_GetComboSelectIndex(cboChuketD, Microsoft.VisualBasic.Right(.CHUKET_MD, 2), True, 0, 1)
                    txtChuketKaisyuCd.Text = .CHUKET_KAISYU_CD
                    txtChuketKaisyuCd.m_Rm = .CHUKET_KAISYU_NM
                    FK04.FK04_GetComboSelectIndex(cboHonketM, Microsoft.VisualBasic.Left(.HONKET_MD, 2), True, 0, 1)
                    FK04.FK04_GetComboSelectIndex(cboHonketD, Microsoft.VisualBasic.Right(.HONKET_MD, 2), True, 0, 1)
                    txtHonketKaisyuCd.Text = .HONKET_KAISYU_CD
                    txtHonketKaisyuCd.m_Rm = .HONKET_KAISYU_NM

                    '請求関連
                    cboTokskSyubetu.SelectedIndex = .TOKSK_SYUBETU
                    ' The stored numbers are used directly as SelectedIndex, so each value must
                    ' equal the item's position in the combo, or an out-of-range index results.
                    ClaimPrintFlagCombo.SelectedIndex = .SEK_PRN_FL
                    FK04.FK04_GetComboSelectIndex(cboTesuuryoFl, CStr(.TESUURYO_FL), True, 0, 0)
                    txtTegataSite.Value = .TEGATA_SITE
                    AccountCodeBox.Text = .KOZA_CD
                    ' CdCheck runs right after Text is set, so anything it derives from the code
                    ' reflects the value just loaded.
                    AccountCodeBox.CdCheck()
                    txtIraininNm.Text = .IRAININ_NM.Trim

                    '自動引落
                    AutoDebitRequiredCheck.Checked = (.JIDO_HIKI_YOUHI = 1)
                    ' Only one radio of each pair is set from the flag: radJidoHikiKozaFl_KozaCd
                    ' when JIDO_HIKI_KOZA_FL is 0, and radJidoKozaSyu_Futu when JIDO_KOZA_SYU
                    ' equals genmKozaSyu.Futu.
                    radJidoHikiKozaFl_KozaCd.Checked = (.JIDO_HIKI_KOZA_FL = 0)
                    txtJidoBankCd.Text = .JIDO_BANK_CD.Trim
                    txtJidoBankNm.Text = .JIDO_BANK_NM.Trim
                    txtJidoSitenCd.Text = .JIDO_SITEN_CD.Trim
                    txtJidoSitenNm.Text = .JIDO_SITEN_NM.Trim
                    radJidoKozaSyu_Futu.Checked = (.JIDO_KOZA_SYU = FKDef.genmKozaSyu.Futu)
                    txtJidoKozaNo.Text = .JIDO_KOZA_NO.Trim
                    txtJidoMeigi.Text = .JIDO_MEIGI.Trim
                End With

            Else

                ' Raw codes go into Value and names into Text at fixed column numbers. Several
                ' coded columns are paired with a display column filled through GetValListNm
                ' (57/58, 55/56, 59/60, 74/75).
                With spdMaster.ActiveSheet

                    '入金関連
                    .Cells(PI_SpdRowNo, 31).Value = MstToksk.OyaData.NYUKIN_GRP_KBN '入金グループ区分
                    '締め関連
                    .Cells(PI_SpdRowNo, 32).Value = MstToksk.OyaData.SIME_TYPE '締めタイプ
                    .Cells(PI_SpdRowNo, 34).Value = MstToksk.OyaData.KAISYU_CD_TUDO '回収コード(都度)
                    .Cells(PI_SpdRowNo, 35).Text = MstToksk.OyaData.KAISYU_NM_TUDO '回収名称(都度)
                    .Cells(PI_SpdRowNo, 36).Value = MstToksk.OyaData.SIME_YMD1 '締日1
                    .Cells(PI_SpdRowNo, 37).Text = MstToksk.OyaData.KAISYU_CD1 '回収コード1
                    .Cells(PI_SpdRowNo, 38).Text = MstToksk.OyaData.KAISYU_NM1 '回収方法1
                    .Cells(PI_SpdRowNo, 39).Value = MstToksk.OyaData.SIME_YMD2 '締日2
                    .Cells(PI_SpdRowNo, 40).Text = MstToksk.OyaData.KAISYU_CD2 '回収コード2
                    .Cells(PI_SpdRowNo, 41).Text = MstToksk.OyaData.KAISYU_NM2 '回収方法2
                    .Cells(PI_SpdRowNo, 42).Value = MstToksk.OyaData.SIME_YMD3 '締日3
                    .Cells(PI_SpdRowNo, 43).Text = MstToksk.OyaData.KAISYU_CD3 '回収コード3
                    .Cells(PI_SpdRowNo, 44).Text = MstToksk.OyaData.KAISYU_NM3 '回収方法3
                    .Cells(PI_SpdRowNo, 45).Text = MstToksk.OyaData.CHUKET_MD '中結日
                    .Cells(PI_SpdRowNo, 46).Text = MstToksk.OyaData.CHUKET_KAISYU_CD '中結回収コード
                    .Cells(PI_SpdRowNo, 47).Text = MstToksk.OyaData.CHUKET_KAISYU_NM '中結回収方法
                    .Cells(PI_SpdRowNo, 48).Text = MstToksk.OyaData.HONKET_MD '本結日
                    .Cells(PI_SpdRowNo, 49).Text = MstToksk.OyaData.HONKET_KAISYU_CD '本結回収コード
                    .Cells(PI_SpdRowNo, 50).Text = MstToksk.OyaData.HONKET_KAISYU_NM '本結回収方法

                    '請求関連
                    cboTokskSyubetu.SelectedIndex = MstToksk.OyaData.TOKSK_SYUBETU
                    ClaimPrintFlagCombo.SelectedIndex = MstToksk.OyaData.SEK_PRN_FL
                    .Cells(PI_SpdRowNo, 57).Value = MstToksk.OyaData.TOKSK_SYUBETU
                    .Cells(PI_SpdRowNo, 58).Text = GetValListNm(m_listTokskSyubetu, MstToksk.OyaData.TOKSK_SYUBETU)
                    .Cells(PI_SpdRowNo, 55).Value = MstToksk.OyaData.SEK_PRN_FL
                    .Cells(PI_SpdRowNo, 56).Text = GetValListNm(m_listSekPrnFl, MstToksk.OyaData.SEK_PRN_FL)

                    .Cells(PI_SpdRowNo, 59).Value = MstToksk.OyaData.TESUURYO_FL
                    .Cells(PI_SpdRowNo, 60).Text = GetValListNm(m_listTesuuryoFl, MstToksk.OyaData.TESUURYO_FL)
                    .Cells(PI_SpdRowNo, 61).Value = MstToksk.OyaData.TEGATA_SITE
                    .Cells(PI_SpdRowNo, 62).Text = MstToksk.OyaData.KOZA_CD
                    .Cells(PI_SpdRowNo, 63).Text = MstToksk.OyaData.KOZA_NM
                    .Cells(PI_SpdRowNo, 66).Text = MstToksk.OyaData.IRAININ_NM.Trim

                    '自動引落
                    .Cells(PI_SpdRowNo, 67).Value = (MstToksk.OyaData.JIDO_HIKI_YOUHI = 1)
                    .Cells(PI_SpdRowNo, 68).Value = MstToksk.OyaData.JIDO_HIKI_KOZA_FL
                    .Cells(PI_SpdRowNo, 70).Text = MstToksk.OyaData.JIDO_BANK_CD
                    .Cells(PI_SpdRowNo, 71).Text = MstToksk.OyaData.JIDO_BANK_NM
                    .Cells(PI_SpdRowNo, 72).Text = MstToksk.OyaData.JIDO_SITEN_CD
                    .Cells(PI_SpdRowNo, 73).Text = MstToksk.OyaData.JIDO_SITEN_NM
                    .Cells(PI_SpdRowNo, 74).Value = MstToksk.OyaData.JIDO_KOZA_SYU
                    .Cells(PI_SpdRowNo, 75).Text = GetValListNm(m_listJidoKozaSyu, MstToksk.OyaData.JIDO_KOZA_SYU)
                    .Cells(PI_SpdRowNo, 76).Text = MstToksk.OyaData.JIDO_KOZA_NO.Trim
                    .Cells(PI_SpdRowNo, 77).Text = MstToksk.OyaData.JIDO_MEIGI.Trim
                End With

            End If

            ' Reached only when the lookup succeeded and every assignment completed without an
            ' exception.
            ReadOyaIzonKoumoku = 0

            Exit Try

        Catch ex As Exception
            ' Frame 0 of the new StackTrace is this method, so the message ends with this class
            ' and method name.
            Dim trace As New StackTrace : Dim sf As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        End Try
    End Function

    ''' <summary>
    ''' True unlocks the dependent fields and False locks them. lockedFlg drives ReadOnly, and its
    ''' inverse drives TabStop, so locked fields are also skipped by Tab. Check boxes and radios are
    ''' switched through Enabled plus a panel background colour instead.
    ''' </summary>
    Private Sub SetStatusOyaIzonKoumoku(PI_IsOya As Boolean)

        Dim lockedFlg As Boolean = Not PI_IsOya '親項目入力制御フラグ

        'ReadOnly と TabStop が逆の値だから
        Dim lockedInvertFlg As Boolean = PI_IsOya


        '入金関連
        If PI_IsOya Then
            ' When True, SequenceCodeBox is set to this record's own code from txtCd and made
            ' read-only. When False, it is cleared and left editable, and its name label is
            ' cleared too.
            SequenceCodeBox.ReadOnly = True
            SequenceCodeBox.Text = txtCd.Text
            SequenceCodeBox.TabStop = False
            cboNyukinGrpKbn.ReadOnly = False
            cboNyukinGrpKbn.TabStop = True
            ForeignNoRadio.Enabled = True
            radGaikoku_Yes.Enabled = True
            ForeignPanel.BackColor = Color.Transparent
        Else
            SequenceCodeBox.ReadOnly = False
            SequenceCodeBox.Text = ""
            SequenceCodeBox.TabStop = True
            SequenceNameLabel.Text = ""
            cboNyukinGrpKbn.ReadOnly = True
            cboNyukinGrpKbn.TabStop = False
        End If

        '締め関連
        If PI_IsOya Then
            radSimeTuki.Enabled = True
            radSimeSyu.Enabled = True
            radSimeTudo.Enabled = True
            pnlSime.BackColor = Color.Transparent
        Else
            ' Locking also clears the Ysn and offset-supplier fields, so values typed earlier do
            ' not stay behind in locked controls.
            radSimeTuki.Enabled = False
            radSimeSyu.Enabled = False
            radSimeTudo.Enabled = False
            pnlSime.BackColor = CtlDef.lockedBackColor
            txtYsn_t_day.Text = ""
            txtYsn_t_gak.Value = 0
            txtYsn_r_day.Text = ""
            txtYsn_r_gak.Value = 0
            txtSousaiSirskCd.Text = ""
            lblSousaiSirskRm.Text = ""
        End If
        'ReadOnly と TabStop が逆の値だから
        AllCollectorCodeBox.ReadOnly = lockedFlg
        AllCollectorCodeBox.TabStop = lockedInvertFlg
        ' Closing-day and collection controls are toggled only for the monthly or weekly radio,
        ' and slots 2 and 3 only for monthly. When radSimeTudo is checked, these controls keep
        ' whatever state they had before.
        If radSimeTuki.Checked Or radSimeSyu.Checked Then
            cboSimeYmd1.ReadOnly = lockedFlg
            cboSimeYmd1.TabStop = lockedInvertFlg
            txtKaisyuCd1.ReadOnly = lockedFlg
            txtKaisyuCd1.TabStop = lockedInvertFlg
            If radSimeTuki.Checked Then
                cboSimeYmd2.ReadOnly = lockedFlg
                cboSimeYmd2.TabStop = lockedInvertFlg
                txtKaisyuCd2.ReadOnly = lockedFlg
                txtKaisyuCd2.TabStop = lockedInvertFlg
                cboSimeYmd3.ReadOnly = lockedFlg
                cboSimeYmd3.TabStop = lockedInvertFlg
                txtKaisyuCd3.ReadOnly = lockedFlg
                txtKaisyuCd3.TabStop = lockedInvertFlg
            End If
            cboChuketM.ReadOnly = lockedFlg
            cboChuketM.TabStop = lockedInvertFlg
            cboChuketD.ReadOnly = lockedFlg
            cboChuketD.TabStop = lockedInvertFlg
            txtChuketKaisyuCd.ReadOnly = lockedFlg
            txtChuketKaisyuCd.TabStop = lockedInvertFlg
            cboHonketM.ReadOnly = lockedFlg
            cboHonketM.TabStop = lockedInvertFlg
            cboHonketD.ReadOnly = lockedFlg
            cboHonketD.TabStop = lockedInvertFlg
            txtHonketKaisyuCd.ReadOnly = lockedFlg
            txtHonketKaisyuCd.TabStop = lockedInvertFlg
        End If
        ' The four Ysn fields are toggled whatever closing type is checked.
        txtYsn_t_day.ReadOnly = lockedFlg
        txtYsn_t_day.TabStop = lockedInvertFlg
        txtYsn_t_gak.ReadOnly = lockedFlg
        txtYsn_t_gak.TabStop = lockedInvertFlg
        txtYsn_r_day.ReadOnly = lockedFlg
        txtYsn_r_day.TabStop = lockedInvertFlg
        txtYsn_r_gak.ReadOnly = lockedFlg
        txtYsn_r_gak.TabStop = lockedInvertFlg

        '請求関連
        AccountingRemarkBox.ReadOnly = lockedFlg
        txtBugyoTorisk.ReadOnly = lockedFlg
        ProxyRemarkBox.ReadOnly = lockedFlg
        txtSousaiSirskCd.ReadOnly = lockedFlg
        'ReadOnly と TabStop が逆の値だから
        cboTokskSyubetu.ReadOnly = lockedFlg
        cboTokskSyubetu.TabStop = lockedInvertFlg
        ClaimPrintFlagCombo.ReadOnly = lockedFlg
        ClaimPrintFlagCombo.TabStop = lockedInvertFlg
        cboTesuuryoFl.ReadOnly = lockedFlg
        cboTesuuryoFl.TabStop = lockedInvertFlg
        txtTegataSite.ReadOnly = lockedFlg
        txtTegataSite.TabStop = lockedInvertFlg
        AccountCodeBox.ReadOnly = lockedFlg
        AccountCodeBox.TabStop = lockedInvertFlg
        txtIraininNm.ReadOnly = lockedFlg
        txtIraininNm.TabStop = lockedInvertFlg

        '自動引落
        AutoDebitRequiredCheck.Enabled = Not lockedFlg
        ' The locked background colour marks the disabled check box; Transparent restores the
        ' normal look.
        If lockedFlg Then AutoDebitRequiredCheck.BackColor = CtlDef.lockedBackColor Else AutoDebitRequiredCheck.BackColor = Color.Transparent
        radJidoHikiKozaFl_KozaCd.Enabled = Not lockedFlg
        radJidoHikiKozaFl_Toksk.Enabled = Not lockedFlg
        If lockedFlg Then AutoDebitAccountPanel.BackColor = CtlDef.lockedBackColor Else AutoDebitAccountPanel.BackColor = Color.Transparent
        txtJidoBankCd.ReadOnly = lockedFlg
        txtJidoBankCd.TabStop = lockedInvertFlg
        txtJidoBankCd.ReadOnly = lockedFlg
        txtJidoBankCd.TabStop = lockedInvertFlg
        txtJidoBankNm.ReadOnly = lockedFlg
        txtJidoBankNm.TabStop = lockedInvertFlg
        txtJidoSitenCd.ReadOnly = lockedFlg
        txtJidoSitenCd.TabStop = lockedInvertFlg
        txtJidoSitenNm.ReadOnly = lockedFlg
        txtJidoSitenNm.TabStop = lockedInvertFlg
        radJidoKozaSyu_Toza.Enabled = Not lockedFlg
        radJidoKozaSyu_Futu.Enabled = Not lockedFlg
        If lockedFlg Then AutoDebitAccountTypePanel.BackColor = CtlDef.lockedBackColor Else AutoDebitAccountTypePanel.BackColor = Color.Transparent
        txtJidoKozaNo.ReadOnly = lockedFlg
        txtJidoKozaNo.TabStop = lockedInvertFlg
        txtJidoMeigi.ReadOnly = lockedFlg
        txtJidoMeigi.TabStop = lockedInvertFlg

    End Sub

    ''' <summary>
    ''' Starts the recursive reset at pnlKobetuBody, so only controls inside that panel are
    ''' affected.
    ''' </summary>
    Private Sub InitKobetuModified()
        Dim Ctl As Control = pnlKobetuBody
        InitContainerModified(Ctl)
    End Sub
    ''' <summary>
    ''' Select Case True runs the first Case whose test is True. Only Panel and GroupBox are
    ''' searched recursively; controls inside any other container type are not reset. Any exception
    ''' stops the loop and is shown in a message box from Finally, which appears only when MsgStr is
    ''' not empty.
    ''' </summary>
    Private Sub InitContainerModified(ByRef PI_Container As Control)

        Dim MsgStr As String = ""

        Try
            For Each Ctl As Control In PI_Container.Controls
                Select Case True
                    Case TypeOf Ctl Is GrapeCity.Win.Editors.GcTextBox
                        CType(Ctl, GrapeCity.Win.Editors.GcTextBox).Modified = False
                    Case TypeOf Ctl Is GrapeCity.Win.Editors.GcNumber
                        CType(Ctl, GrapeCity.Win.Editors.GcNumber).Modified = False
                    Case TypeOf Ctl Is GrapeCity.Win.Editors.GcDateTime
                        CType(Ctl, GrapeCity.Win.Editors.GcDateTime).Modified = False
                    Case TypeOf Ctl Is GrapeCity.Win.Editors.GcComboBox
                        CType(Ctl, GrapeCity.Win.Editors.GcComboBox).Modified = False
                    Case TypeOf Ctl Is Panel, TypeOf Ctl Is GroupBox
                        '再帰的に呼び出し
                        InitContainerModified(Ctl)
                End Select
            Next

            Exit Try

        Catch ex As Exception
            Dim trace As New StackTrace : Dim sf As StackFrame = trace.GetFrame(0)
            MsgStr = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If MsgStr <> "" Then MessageBox.Show(MsgStr, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Blank or whitespace-only input gives the not-closed text. Otherwise characters 1–4, 5–6 and
    ''' 7–8 are joined with slashes, which suits an eight-digit yyyyMMdd value. Shorter input
    ''' produces shortened parts rather than an error. A PI_SeiqFl of 1 adds the issued suffix, and
    ''' every other value adds the not-issued suffix.
    ''' </summary>
    Private Function CreateSeiqSimString(PI_SeiqSimYmd As String, PI_SeiqFl As Integer) As String

        If Trim(PI_SeiqSimYmd) = "" Then
            CreateSeiqSimString = "最終締切　未締処理"
        Else '日付が入っていれば・・・
            If PI_SeiqFl = 1 Then
                CreateSeiqSimString = "最終締切　" + Microsoft.VisualBasic.Left(PI_SeiqSimYmd, 4) + "/" + Mid(PI_SeiqSimYmd, 5, 2) + "/" + Mid(PI_SeiqSimYmd, 7, 2) + " 請求書発行済み"
            Else
                CreateSeiqSimString = "最終締切　" + Microsoft.VisualBasic.Left(PI_SeiqSimYmd, 4) + "/" + Mid(PI_SeiqSimYmd, 5, 2) + "/" + Mid(PI_SeiqSimYmd, 7, 2) + " 請求書未発行"
            End If
        End If

    End Function

    ''' <summary>
    ''' Uses the same slash formatting as CreateSeiqSimString, but returns the not-confirmed text
    ''' when the input is blank.
    ''' </summary>
    Private Function CreateSeiqKakuteiString(PI_SeiqSimYmd As String) As String

        If Trim(PI_SeiqSimYmd) = "" Then
            CreateSeiqKakuteiString = "最終請求確定　未確定"
        Else '日付が入っていれば・・・
            CreateSeiqKakuteiString = "最終請求確定　" + Microsoft.VisualBasic.Left(PI_SeiqSimYmd, 4) + "/" + Mid(PI_SeiqSimYmd, 5, 2) + "/" + Mid(PI_SeiqSimYmd, 7, 2)
        End If

    End Function

    ''' <summary>
    ''' Reads the row written by ReadOyaIzonKoumoku: column 32 selects the closing type (0 monthly,
    ''' 1 weekly, else per-occasion). Columns 36/37, 39/40 and 42/43 hold each closing day and its
    ''' collection code, and column 34 holds the per-occasion collection code. "{0, 2}" right-aligns
    ''' to width 2, so "5" becomes " 5".
    ''' </summary>
    Private Function CreateSimeTypeString(PI_Row As Integer) As String

        Dim CtlBaseDay As String = ""

        With spdMaster.ActiveSheet

            If CInt(.Cells(PI_Row, 32).Value) = 0 Then
                '月締め
                CreateSimeTypeString = "月締 "
                CreateSimeTypeString = CreateSimeTypeString & "締１=" + String.Format("{0, 2}", .Cells(PI_Row, 36).Text) + "日締め 回収方法:" + .Cells(PI_Row, 37).Text
                ' Slots 2 and 3 are added only when their day column is not zero, so an unused
                ' slot is omitted from the text.
                If CInt(.Cells(PI_Row, 39).Value) <> 0 Then
                    CreateSimeTypeString = CreateSimeTypeString & "/締２=" + String.Format("{0, 2}", .Cells(PI_Row, 39).Text) + "日締め 回収方法:" + .Cells(PI_Row, 40).Text
                End If
                If CInt(.Cells(PI_Row, 42).Value) <> 0 Then
                    CreateSimeTypeString = CreateSimeTypeString & "/締３=" + String.Format("{0, 2}", .Cells(PI_Row, 42).Text) + "日締め 回収方法:" + .Cells(PI_Row, 43).Text
                End If

            ElseIf CInt(.Cells(PI_Row, 32).Value) = 1 Then
                '週締め
                CreateSimeTypeString = "週締 "
                ' The weekly branch also replaces the lblSetumei guidance text, which changes the
                ' form as well as building the string.
                lblSetumei.Text = "【締日】リストから選択してください。91=月曜、92=火曜、93=水曜、94=木曜、95=金曜、96=土曜、97=日曜です"
                ' Codes 91–97 map to weekday names. Any other text leaves CtlBaseDay empty, so
                ' only the raw code is shown.
                Select Case .Cells(PI_Row, 36).Text
                    Case "91" : CtlBaseDay = "月曜"
                    Case "92" : CtlBaseDay = "火曜"
                    Case "93" : CtlBaseDay = "水曜"
                    Case "94" : CtlBaseDay = "木曜"
                    Case "95" : CtlBaseDay = "金曜"
                    Case "96" : CtlBaseDay = "土曜"
                    Case "97" : CtlBaseDay = "日曜"
                End Select
                CreateSimeTypeString = CreateSimeTypeString & String.Format("{0, 2}", .Cells(PI_Row, 36).Text) + CtlBaseDay + "締め 回収方法:" + .Cells(PI_Row, 37).Text

            Else
                '個別締め
                CreateSimeTypeString = "都度請求 回収方法:" + .Cells(PI_Row, 34).Text

            End If

        End With

    End Function

End Class
