' Gathers the sales-slip entry screen into the m_UriNew record. ReadHdControlsToStruct fills the
' header fields from text boxes, labels and the m_Target, m_Toksk, m_Tanto and m_UriOld records.
' ReadSpdToList or ReadSpdToList_IkkatuZei rebuilds the detail list m_UriNew.Bd from spd1_Main.
' The detail readers walk the grid in blocks of m_SpdInfo.DanSuu rows per line and match each line
' to m_UriOld.Bd by MEI_SEQ, so m_UriOld must already hold the loaded details. Each function
' returns 0 on success and -255 on failure, with the reason in PO_ErrMsg, and sets KousinSiji
' (Add, Upd, Del or Skip) on each detail record and, in add or edit mode, on the header.
Imports FarPoint.Win.Spread
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports GrapeCity.Win.Editors
Partial Public Class FRM_D11_001

    Inherits FRM_COM01_001

#Region "IF関数"

    ''' <summary>
    ''' ヘッダコントロールの内容を構造体に設定する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result unless the last line of the Try is reached, so both the GoTo exit
        ' and a caught exception return -255.
        ReadHdControlsToStruct = -255
        Try
            PO_ErrMsg = ""
            Dim ret As Integer
            With m_UriNew
                .KAISYA_CD = gstrKaiCd
                ' The settlement date is derived first, so a failure aborts before any other
                ' header field is written. Only -100 gets a message: the slip date is older than
                ' the oldest registered sales-year period. Any other non-zero code returns -255
                ' with PO_ErrMsg left empty.
                ret = FK01_CalcKessanYmd(txtDenYmd.Text, .SETL_YMD)
                If ret <> 0 Then
                    If ret = -100 Then
                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf &
                                    "売上日に入力することはできません。"
                    End If
                    GoTo LABEL_EXIT
                End If
                FK01_CalcMonSimYmd(txtDenYmd.Text, .MON_SIMYMD)
                .DEN_YMD = txtDenYmd.Text
                .HAIT_YMD = txtHaitYmd.Text
                .TIKU_CD = txtTikuCd.Text
                .SEQSK_CD = m_Seqsk.CD.Trim
                .TOKSK_CD = txtTokskCd.Text
                .TOKSK_NM1 = txtTokskNm1.Text
                .TOKSK_NM2 = txtTokskNm2.Text
                .GOTANTOU = txtGotantou.Text
                ' Cost, tax-handling, order data number, currency, ship-via, vessel name and memo
                ' come from m_Target rather than from controls, and department and business codes
                ' come from m_Tanto, so those records must be filled before this runs.
                .GENKAKE_FL = m_Target.GENKAKE_FL
                .TAX_PROC_FL = m_Target.TAX_PROC_FL
                .JDATA_NO = m_Target.JDATA_NO
                .JYU_NO = txtJyuNo.Text
                .TOKSK_TNO = txtTokskTno.Text
                .TAN_CD = txtTanCd.Text
                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                .KENMEI = txtKenmei.Text
                .NOUNYU_CD = txtNounyuCd.Text
                .NOUNYU_NM1 = txtNounyuNm1.Text
                .NOUNYU_NM2 = txtNounyuNm2.Text
                .POST_NO = txtPostNo.Text
                .ADR1 = txtAdr1.Text
                .ADR2 = txtAdr2.Text
                .ADR3 = txtAdr3.Text
                .ADR4 = txtAdr4.Text
                .TELNO = txtTelNo.Text
                .FAXNO = txtFaxNo.Text
                .NOUNYU_GOTANTOU = txtNounyuGotantou.Text
                .SIME_YMD = Com06_DDto99(txtSimeYmd.Text)
                If chkKeijoFl.Checked Then
                    .KEIJO_FL = genmKeijoFl.Sumi
                Else
                    .KEIJO_FL = genmKeijoFl.Mi
                End If
                .TEKI_CD = txtTekiCd.Text
                .TEKI_NM1 = txtTekiNm1.Text
                .TEKI_NM2 = txtTekiNm2.Text
                .TUKA_CD = m_Target.TUKA_CD
                .RATE = txtRate.Value.Value
                .SHIP_VIA = m_Target.SHIP_VIA
                ' The vessel-name title is kept only when the customer's GAIKOKU_FL is Soto. For
                ' any other customer an empty string is stored and the combo text is ignored.
                If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                    .VESSEL_NAME_TITLE = cboVesselNameTitle.Text
                Else
                    .VESSEL_NAME_TITLE = ""
                End If
                .VESSEL_NAME = m_Target.VESSEL_NAME
                .MEMO = m_Target.MEMO
                .DEN_FL = 0
                'FK08_ProcDenHakkoFL()で再設定される
                .PACKLIST_FL = 0
                'FK08_ProcDenHakkoFL()で再設定される
                .INVOICE_FL = 0
                .INPMAN = gstrInpMan
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                ' Display names for area, customer, staff and business are stored alongside the
                ' codes, copied from labels or from m_Toksk.
                .TIKU_NM = lblTikuNm.Text
                .TOKSK_RM = m_Toksk.RM
                .TAN_RM = lblTanRm.Text
                .JIGYOU_RM = lblJigyouRm.Text
                ' Only Add_2 and Edit_2 set the key, slip number, transfer flag and KousinSiji. In
                ' any other mode these fields keep whatever m_UriNew already held.
                Select Case m_Mode
                    Case MyMode.Add_2
                        ' A new slip has DATA_NO 0 and takes its slip number from txtDenNo.
                        .DATA_NO = 0
                        .DEN_NO = txtDenNo.Text
                        .TENSO_FL = genmTensoFl.Mi
                        'FK08_ProcTensoFL()で再設定される
                        .SEIQ_FL = 0
                        'FK08_ProcHikiate()で再設定される
                        .KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                    Case MyMode.Edit_2
                        ' An edited slip keeps DATA_NO and DEN_NO from m_UriOld, so the
                        ' slip-number box cannot renumber it.
                        .DATA_NO = m_UriOld.DATA_NO
                        .DEN_NO = m_UriOld.DEN_NO
                        ' When gunyAKAKUROTENKI_KBN is Ari, a slip whose old TENSO_FL is Sumi
                        ' becomes Henko, and any other old value is carried over; for example old
                        ' Sumi gives Henko and old Mi stays Mi. When it is not Ari, the old flag
                        ' is always kept.
                        If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                            If m_UriOld.TENSO_FL = genmTensoFl.Sumi Then
                                .TENSO_FL = genmTensoFl.Henko
                            Else
                                .TENSO_FL = m_UriOld.TENSO_FL
                            End If
                        Else
                            .TENSO_FL = m_UriOld.TENSO_FL
                        End If
                        .SEIQ_FL = 0
                        'FK08_ProcHikiate()で再設定される
                        .KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                End Select
            End With
            ReadHdControlsToStruct = 0
        Catch ex As Exception
            'エラーメッセージを設定し異常終了
            Dim st As New StackTrace()
            ' GetFrame(0) is this method's own frame, so after the exception text the message
            ' names the declaring type and this method.
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try
' Reached by the GoTo on a failed settlement-date calculation and by normal flow after the Try;
' the function value set so far is returned.
LABEL_EXIT:
    End Function

    ''' <summary>
    '''   明細情報をスプレッドから構造体リストに読み込む
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT)   エラーの場合エラーメッセージが設定される</param>
    ''' <returns>        0 = 正常
    '''               -255 = 異常</returns>
    ''' <remarks></remarks>
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer

        ' -255 remains unless every line is read. After a failed lookup or an exception,
        ' m_UriNew.Bd holds only the lines read before the failure, because it was cleared first.
        ReadSpdToList = -255

        Dim i As Integer
        Dim ii As Integer
        Dim ret As Integer
        Dim W_Uri As CLS_D11_Uri.gtypUriBd : W_Uri = Nothing
        Dim idxSrc As Integer
        Dim idxDst As Integer
        Dim idxWk As Integer

        Try

            PO_ErrMsg = ""

            'ＳＰＲＥＡＤの際明細リストをクリア
            m_UriNew.Bd.Clear()

            'スプレッド内の最終データ明細行をセット
            idxSrc = spd1_Main.RowCount - 1

            '追加行があればそれはカット
            If m_GamenKyoka.RowAdd Then
                ' When row adding is allowed, the final DanSuu rows are the add row and are left
                ' out of the read.
                idxSrc = idxSrc - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo

                ' i is the first grid row of each line and steps by DanSuu. For example, with
                ' RowCount 9, DanSuu 3 and RowAdd on, idxSrc = 8 - 3 = 5 and the bound is 5 - 3 +
                ' 1 = 3, so i = 0 and 3 and rows 6 to 8 are skipped. With an empty grid the bound
                ' is negative, no line is read, Bd stays empty and 0 is returned.
                For i = 0 To (idxSrc - .DanSuu + 1) Step .DanSuu

                    ' Each field is read at row i plus its Dan offset inside the block and at
                    ' column Retu. MEI_SEQ 0 marks a line typed on screen; any other value refers
                    ' to a loaded detail.
                    ret = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.MEI_SEQ).Dan, .Fld(fldId.MEI_SEQ).Retu)

                    Select Case ret
                        Case 0
                            ' A new line starts from an initialized record, so fields not read
                            ' below keep their initial values.
                            W_Uri.Initialize()

                        Case Else
                            ' Linear search of the loaded details for the same MEI_SEQ, taking the
                            ' first match. The record starts from its loaded values, so fields
                            ' skipped below, such as warehouse or case columns when those features
                            ' are off, are preserved.
                            idxWk = -1
                            For ii = 0 To m_UriOld.Bd.Count - 1
                                '読込時明細SEQから削除のものを検索する
                                If m_UriOld.Bd(ii).MEI_SEQ = ret Then
                                    idxWk = ii
                                    Exit For
                                End If
                            Next
                            ' A non-zero sequence with no loaded counterpart stops the whole read
                            ' with -255 and a message naming the sequence.
                            If idxWk = -1 Then
                                PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbCrLf &
                                            "明細SEQ＝" & ret & "のデータが読み込み時のリスト内に見つかりません。"
                                GoTo LABEL_EXIT
                            End If
                            W_Uri = m_UriOld.Bd(idxWk)
                    End Select

                    '(DelChk)行削除ﾁｪｯｸ
                    W_Uri.DelChk = SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)
                    '(LINE_NO)行番号
                    With spd1_Main.RowHeader.Cells(i, 0)
                        ' The line number comes from the row header of the block's first row. A
                        ' non-numeric header gives 0.
                        If IsNumeric(.Value) Then
                            W_Uri.LINE_NO = .Value
                        Else
                            W_Uri.LINE_NO = 0
                        End If
                    End With
                    '(JDATA_NO)受注データ番号
                    W_Uri.JDATA_NO = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.JDATA_NO).Dan, .Fld(fldId.JDATA_NO).Retu)
                    '(JYU_NO)受注№
                    W_Uri.JYU_NO = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.JYU_NO).Dan, .Fld(fldId.JYU_NO).Retu)
                    '(CNTER_JYU)受注データ内行カウンタ
                    W_Uri.CNTER_Jyu = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.JCNTER).Dan, .Fld(fldId.JCNTER).Retu)
                    '(JMEI_SEQ)受注明細SEQ
                    W_Uri.JMEI_SEQ = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.JMEI_SEQ).Dan, .Fld(fldId.JMEI_SEQ).Retu)
                    '(JLINE_NO)明細行番号
                    W_Uri.JLINE_NO = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.JLINE_NO).Dan, .Fld(fldId.JLINE_NO).Retu)
                    '(DENKU_CD)伝区
                    W_Uri.DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    '(DENKU_RM)伝区名
                    W_Uri.DENKU_RM = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu)
                    '伝区データ検索
                    idxWk = FK07_GetDenkuIdx(m_DenkuUriAll, W_Uri.DENKU_CD)
                    '単価更新フラグ
                    W_Uri.TANKA_UPD_FL = m_DenkuUriAll(idxWk).TANKA_UPD_FL
                    '(HIN_CD)品CD
                    W_Uri.HIN_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                    '(HIN_NM1)品名
                    W_Uri.HIN_NM1 = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu).Trim()
                    '(KIKAKU)規格
                    W_Uri.KIKAKU = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu).Trim()
                    '保管倉庫使用の場合
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        '(SOUKO_CD)倉庫CD
                        W_Uri.SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                        '(SOUKO_RM)倉庫名
                        W_Uri.SOUKO_RM = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu)
                        ' The warehouse's business code is read together with the warehouse code
                        ' and name, so all three change only when gunyUSE_SOUKO is Ari; otherwise
                        ' they stay as loaded or initialized.
                        W_Uri.Sou_JIGYOU_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.Sou_JIGYOU_CD).Dan, .Fld(fldId.Sou_JIGYOU_CD).Retu)
                    End If
                    '(LOT_NO)ロット№
                    W_Uri.LOT_NO = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.LOT_NO).Dan, .Fld(fldId.LOT_NO).Retu).Trim()
                    '(LOT_RENBAN)ロット連番
                    W_Uri.LOT_RENBAN = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.LOT_RENBAN).Dan, .Fld(fldId.LOT_RENBAN).Retu)
                    '(SELL_BY_YMD)賞味期限
                    W_Uri.SELL_BY_YMD = SpdComm.GetCellValue_Date(spd1_Main, i + .Fld(fldId.SELL_BY_YMD).Dan, .Fld(fldId.SELL_BY_YMD).Retu)
                    ' The lot-in date is read as trimmed text, while SELL_BY_YMD above is read as
                    ' a date.
                    W_Uri.LOT_IN_YMD = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.LOT_IN_YMD).Dan, .Fld(fldId.LOT_IN_YMD).Retu).Trim()
                    '入数ケース数使用の場合
                    If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                        '(IRI_SUR)入数
                        W_Uri.IRI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.IRI_SUR).Dan, .Fld(fldId.IRI_SUR).Retu)
                        '(CASE_SUR)ケース数
                        W_Uri.CASE_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.CASE_SUR).Dan, .Fld(fldId.CASE_SUR).Retu)
                    End If
                    '(G_TANKA_FL)
                    W_Uri.G_TANKA_FL = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu).Trim()
                    '(TANKA_FL)
                    W_Uri.TANKA_FL = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.TANKA_FL).Dan, .Fld(fldId.TANKA_FL).Retu).Trim()
                    '(JUR)重量
                    W_Uri.JUR = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu)
                    '(SUR)数量
                    W_Uri.SUR = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                    '(TANI_NM)単位名
                    W_Uri.TANI_NM = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu)
                    '(GENTANKA)原単価
                    W_Uri.GENTANKA = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)
                    '(GEN_ZEIOFF_MOTO)元税抜原単価
                    W_Uri.GEN_ZEIOFF_MOTO = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.GEN_ZEIOFF_MOTO).Dan, .Fld(fldId.GEN_ZEIOFF_MOTO).Retu)
                    ' GEN_ZEIOFF is read from the GEN_ZEIOFF_Haifugo column, not from a column of
                    ' its own name, while GEN_ZEIOFF_MOTO and HAIFU_KIN each have their own
                    ' columns.
                    W_Uri.GEN_ZEIOFF = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.GEN_ZEIOFF_Haifugo).Dan, .Fld(fldId.GEN_ZEIOFF_Haifugo).Retu)
                    W_Uri.HAIFU_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.HAIFU_KIN).Dan, .Fld(fldId.HAIFU_KIN).Retu)
                    '(TANKA)単価
                    W_Uri.TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)
                    '(KIN)金額
                    W_Uri.KIN = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)
                    W_Uri.GAI_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu)
                    W_Uri.GAI_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu)
                    '(BIKOU)備考
                    W_Uri.BIKOU = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu).Trim
                    W_Uri.BIKOU2 = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.BIKOU2).Dan, .Fld(fldId.BIKOU2).Retu).Trim
                    '(CHECK_MK)チェックマーク
                    If SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu) Then
                        ' Checkbox cells are stored as Ari or Nasi flags rather than as booleans.
                        W_Uri.CHECK_MK = genmKyokaKbn.Ari
                    Else
                        W_Uri.CHECK_MK = genmKyokaKbn.Nasi
                    End If
                    '(UGSF_FL)受注品フラグ
                    If SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(fldId.UGSF_FL).Dan, .Fld(fldId.UGSF_FL).Retu) Then
                        W_Uri.UGSF_FL = genmKyokaKbn.Ari
                    Else
                        W_Uri.UGSF_FL = genmKyokaKbn.Nasi
                    End If
                    '(KAZEI_CD)課税CD
                    W_Uri.KAZEI_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)
                    '(KAZEI_RM)課税区分名称
                    W_Uri.KAZEI_RM = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu)
                    '(ZEIRIT)税率
                    W_Uri.ZEIRIT = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)
                    '(ZEIOFF)
                    W_Uri.ZEIOFF = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu)
                    '(ZEI)消費税額
                    W_Uri.ZEI = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu)
                    ' IKKATUZEI is forced to 0 for ordinary lines. Within this class, only
                    ' ReadSpdToList_IkkatuZei fills it, from the KIN column.
                    W_Uri.IKKATUZEI = 0
                    '(HIN_SYU_CD)品種CD
                    W_Uri.HIN_SYU_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu)
                    '(HIN_SYU_BNR)品種分類
                    W_Uri.HIN_SYU_BNR = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                    ' Item attributes carried in the grid (business code, lot flag, unit weight
                    ' and others) are copied onto the record as they stand.
                    W_Uri.Hin_JIGYOU_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu)
                    W_Uri.Hin_LOT_FL = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.Hin_LOT_FL).Dan, .Fld(fldId.Hin_LOT_FL).Retu)
                    W_Uri.Hin_TANI_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu)
                    W_Uri.Hin_HIRI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.Hin_HIRI_SUR).Dan, .Fld(fldId.Hin_HIRI_SUR).Retu)
                    W_Uri.Hin_ZAIKO_YOUHI = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu)
                    W_Uri.Hin_GENKA_HOU = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu)

                    ' TANI_JUR always mirrors Hin_TANI_JUR, which was read just above.
                    W_Uri.TANI_JUR = W_Uri.Hin_TANI_JUR
                    W_Uri.INPMAN = gstrInpMan
                    W_Uri.CNTER = -1  'DB未反映のデータの為、更新末尾での行追加とのこと
                    '画面上明細SEQ=0は画面追加時に発生するので必ずaddになる
                    If ret = 0 Then
                        If W_Uri.DelChk Then
                            W_Uri.KousinSiji = CLS_D11_Uri.enmKouSiji.Skip
                        Else
                            W_Uri.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                        End If
                    Else
                        If W_Uri.DelChk Then
                            W_Uri.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                        Else
                            W_Uri.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                        End If
                    End If
                    '一覧持入
                    m_UriNew.Bd.Add(W_Uri)

                Next
            End With
            ' Reached only after every block is read. Deleted and skipped lines remain in
            ' m_UriNew.Bd, distinguished by KousinSiji.
            ReadSpdToList = 0
        Catch ex As Exception
            'エラーメッセージを設定し異常終了
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try
' Target of the GoTo for an unmatched sequence, which leaves the result at -255.
LABEL_EXIT:
    End Function

    ''' <summary>
    ''' Reads existing lines only. It rebuilds m_UriNew.Bd in grid order from the loaded records in
    ''' m_UriOld.Bd, overwrites the name, tax, remark and mark columns, and marks every line Upd. It
    ''' returns 0 on success, or -255 with PO_ErrMsg set on failure.
    ''' </summary>
    Private Function ReadSpdToList_IkkatuZei(ByRef PO_ErrMsg As String) As Integer
        ReadSpdToList_IkkatuZei = -255
        Dim I_cnter As Integer = 0
        Dim W_Uri As CLS_D11_Uri.gtypUriBd : W_Uri = Nothing
        Dim i As Integer
        Dim ii As Integer
        Dim ret As Integer
        Dim idxSrc As Integer
        Dim idxDst As Integer
        Dim idxWk As Integer

        Try

            PO_ErrMsg = ""

            'ＳＰＲＥＡＤの際明細リストをクリア
            m_UriNew.Bd.Clear()

            'スプレッド内の最終データ明細行をセット
            idxSrc = spd1_Main.RowCount - 1
            '追加行があればそれはカット
            If m_GamenKyoka.RowAdd Then
                idxSrc = idxSrc - m_SpdInfo.DanSuu
            End If
            With m_SpdInfo
                ' Same add-row trimming and DanSuu block walk as in ReadSpdToList.
                For i = 0 To (idxSrc - .DanSuu + 1) Step .DanSuu
                    ret = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.MEI_SEQ).Dan, .Fld(fldId.MEI_SEQ).Retu)

                    ' Any MEI_SEQ of 0 aborts with -255 because this mode cannot add lines; every
                    ' block must refer to a loaded detail.
                    If ret = 0 Then
                        PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbCrLf &
                                    "明細SEQ＝0のデータが検出されました。"
                        GoTo LABEL_EXIT
                    End If
                    idxWk = -1
                    ' The first loaded record with the same MEI_SEQ is taken. A missing one aborts
                    ' as in ReadSpdToList.
                    For ii = 0 To m_UriOld.Bd.Count - 1
                        '読込時明細SEQから削除のものを検索する
                        If m_UriOld.Bd(ii).MEI_SEQ = ret Then
                            idxWk = ii
                            Exit For
                        End If
                    Next
                    If idxWk = -1 Then
                        PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbCrLf &
                                    "明細SEQ＝" & ret & "のデータが読み込み時のリスト内に見つかりません。"
                        GoTo LABEL_EXIT
                    End If
                    ' Fields not overwritten below, such as quantities, prices, KIN, lot and
                    ' warehouse data, keep their loaded values.
                    W_Uri = m_UriOld.Bd(idxWk)

                    ' Unlike ReadSpdToList, the name, spec and remark texts are stored without
                    ' trimming.
                    W_Uri.HIN_NM1 = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                    W_Uri.KIKAKU = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu)

                    ' The value in the grid's KIN column is stored as IKKATUZEI, not as KIN. For
                    ' example, a block showing 500 in KIN gives IKKATUZEI 500, while W_Uri.KIN
                    ' keeps its loaded amount.
                    W_Uri.IKKATUZEI = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)
                    W_Uri.ZEIRIT = SpdComm.GetCellValue_Integer(spd1_Main, i + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)
                    W_Uri.KAZEI_CD = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)
                    W_Uri.BIKOU = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu)
                    W_Uri.BIKOU2 = SpdComm.GetCellValue_String(spd1_Main, i + .Fld(fldId.BIKOU2).Dan, .Fld(fldId.BIKOU2).Retu)
                    If SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu) Then
                        W_Uri.CHECK_MK = genmKyokaKbn.Ari
                    Else
                        W_Uri.CHECK_MK = genmKyokaKbn.Nasi
                    End If
                    If SpdComm.GetCellValue_Boolean(spd1_Main, i + .Fld(fldId.UGSF_FL).Dan, .Fld(fldId.UGSF_FL).Retu) Then
                        W_Uri.UGSF_FL = genmKyokaKbn.Ari
                    Else
                        W_Uri.UGSF_FL = genmKyokaKbn.Nasi
                    End If

                    ' ZEI is cleared to 0 on every line in this mode.
                    W_Uri.ZEI = 0

                    W_Uri.INPMAN = gstrInpMan
                    W_Uri.CNTER = -1  'DB未反映のデータの為、更新末尾での行追加とのこと
                    ' Every line is Upd here. The delete tick is not read, so no line becomes Del
                    ' or Skip.
                    W_Uri.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                    '一覧持入
                    m_UriNew.Bd.Add(W_Uri)
                Next
            End With
            ' Set only when every block matched a loaded detail.
            ReadSpdToList_IkkatuZei = 0
        Catch ex As Exception
            'エラーメッセージを設定し異常終了
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try
' Target of both GoTo exits (zero sequence or unmatched sequence), which return -255 with the
' message set.
LABEL_EXIT:
    End Function
#End Region

End Class
