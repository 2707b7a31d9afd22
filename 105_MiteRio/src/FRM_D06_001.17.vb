' Loads an existing order slip for editing or deletion and decides how far the screen may change
' it. It also controls the same-day order-sheet check boxes, the cash/credit radio buttons, the
' formatting of numeric labels, and the recalculation of grid unit prices when the currency
' changes. ErrCheck_Edit_1 fills m_JyuNew, m_Target, m_Toksk, m_FK08UriTnkArg, m_KanrenExist and
' m_GamenKyoka. SetSokudenCheck, SetNumericLabelText and ResetGaiTankaAndGaiKin_AllLine then read
' that state. The data path runs from the order header and customer master, through price
' arguments and detail-line scans, to permission flags that lock or unlock editing.
Option Explicit On
Option Strict On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------------------------
    '定数
    '------------------------------------------------------------------------------------------------------------

    '画面名（メッセージ用）

    '------------------------------------------------------------------------------------------------------------
    '変数
    '------------------------------------------------------------------------------------------------------------

    '「受注締め準拠印字区分」関連


    '伝区マスタ関連

    '------------------------------------------------------------------------------------------------------------
    'コントロール
    '------------------------------------------------------------------------------------------------------------

    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control,
                                     ByRef PO_ErrMsg As String,
                                     Optional ByVal PI_IsQuickEdit As Boolean = False) As Integer

        ' The result stays -255 unless every step passes. Each GoTo PROC_EXIT and any exception
        ' return -255, with PO_ErrMsg and PO_FocusCtl telling the caller what failed and which
        ' control to focus.
        Dim ExitFunction As Integer = -255
        Dim ret As Integer

        Dim bIsOutOfRange As Boolean

        Try

            ' The outputs are cleared first, so a caller that gets 0 back sees no focus target or
            ' message left over from an earlier call.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            '受注No未入力チェック
            If PI_IsQuickEdit = False _
                    AndAlso txtJyuNo.Text = "" Then
                ' In quick edit the slip is located by m_Target.JDATA_NO rather than by the text
                ' box, so an empty order number is an error only in normal entry.
                PO_FocusCtl = txtJyuNo
                PO_ErrMsg = "受注Noを入力して下さい。"
                GoTo PROC_EXIT
            End If

            '引数のデータを読み込む

            '1.ヘッダー情報を読み込む
            ret = m_clsJyu.GetOneDenpyo(m_Target.JDATA_NO, m_JyuOld, PO_ErrMsg, False)
            ' A return of 15 from GetOneDenpyo is treated as the slip not existing. The wording
            ' depends on the mode: in quick edit the slip was picked from elsewhere, so it has
            ' been deleted; in normal entry the typed number is unknown. For any other nonzero
            ' code, the message GetOneDenpyo put in PO_ErrMsg is passed on unchanged.
            Select Case ret
                Case 0
                    'NOP
                Case 15
                    PO_FocusCtl = txtJyuNo
                    If PI_IsQuickEdit Then
                        PO_ErrMsg = "指定された受注伝票は既に削除されています。" + vbCrLf _
                                  + "（受注データヘッダ　データNo[" + CStr(m_Target.JDATA_NO) + "]）"
                    Else
                        PO_ErrMsg = "入力された受注Noは存在しません。"
                    End If
                    GoTo PROC_EXIT
                Case Else
                    PO_FocusCtl = txtJyuNo
                    GoTo PROC_EXIT
            End Select

            ' In quick edit the order number box was never typed into, so it is filled from the
            ' loaded header. Modified is then cleared so the value counts as set by code, not
            ' entered by the user.
            If PI_IsQuickEdit Then
                txtJyuNo.Text = m_JyuOld.JYU_NO
                txtJyuNo.Modified = False
            End If

            ' From here on, every read and write of slip data goes through m_JyuNew, the clone,
            ' rather than m_JyuOld.
            m_JyuNew = m_JyuOld.Clone

            ' These header values are copied into m_Target because later code reads them from
            ' there. The tax-kind comparison and the price tax type below both use
            ' m_Target.TAX_PROC_FL.
            m_Target.MDATA_NO = m_JyuNew.MDATA_NO
            m_Target.GENKAKE_FL = m_JyuNew.GENKAKE_FL
            m_Target.TAX_PROC_FL = m_JyuNew.TAX_PROC_FL
            m_Target.MEMO = m_JyuNew.MEMO

            With m_JyuNew
                txtMitNo.Text = .MIT_NO
                txtMitNo.Modified = False
                txtTokskCd.Text = .TOKSK_CD
                txtTokskCd.Modified = False
                txtTokskNm1.Text = .TOKSK_NM1
                txtTokskNm2.Text = .TOKSK_NM2
                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
            End With

            '得意先マスタを読み込む
            ret = GetTokskStruct(m_JyuNew.TOKSK_CD, "", MstDef.defFindSiyoKbn.All)
            ' The customer is read with the All usage filter, so a customer that is no longer in
            ' use still loads. That case is handled later by the SIYO_KBN check, which locks the
            ' screen instead of failing the load. A return of 15 means the slip's customer code is
            ' gone from the master, which stops the load.
            Select Case ret
                Case 0
                    'NOP
                Case 15
                    PO_FocusCtl = txtMitNo
                    PO_ErrMsg = "システムエラーです。" + vbCrLf _
                              + vbCrLf _
                              + "指定伝票の得意先コード（" + m_JyuNew.TOKSK_CD + "）が得意先マスタから削除されているため、" + vbCrLf _
                              + "処理を続行できません"
                    GoTo PROC_EXIT
                Case Else
                    PO_FocusCtl = txtMitNo
                    GoTo PROC_EXIT
            End Select

            '得意先マスタと伝票の、税処理区分の不一致警告
            If m_Toksk.TAX_PROC_FL <> m_Target.TAX_PROC_FL Then
                ' Both tax kinds are turned into labels by the same mapping, and any value outside
                ' the four listed shows as 不課税. For example, a slip with DenUti and a customer now
                ' set to SeiqSoto shows 伝票毎内税 against 請求時外税. This is only a notice; loading
                ' continues with the slip's own tax kind.
                Dim sToksk As String
                Select Case m_Toksk.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        sToksk = "請求時外税"
                    Case FKDef.genmTaxProcFl.DenSoto
                        sToksk = "伝票毎外税"
                    Case FKDef.genmTaxProcFl.DenUti
                        sToksk = "伝票毎内税"
                    Case FKDef.genmTaxProcFl.DenMeisaiSoto
                        sToksk = "明細毎外税"
                    Case Else
                        sToksk = "不課税"
                End Select
                Dim sDenpyou As String
                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        sDenpyou = "請求時外税"
                    Case FKDef.genmTaxProcFl.DenSoto
                        sDenpyou = "伝票毎外税"
                    Case FKDef.genmTaxProcFl.DenUti
                        sDenpyou = "伝票毎内税"
                    Case FKDef.genmTaxProcFl.DenMeisaiSoto
                        sDenpyou = "明細毎外税"
                    Case Else
                        sDenpyou = "不課税"
                End Select
                MessageBox.Show("【注意】" + vbCrLf +
                                "この伝票の税処理区分は " + sDenpyou + " ですが、" + vbCrLf +
                                "得意先の税処理区分は " + sToksk + " に変更されています。",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' The price-lookup arguments take rate and rounding data from the customer master but
            ' the tax type from the slip. Only DenUti gives Komi; every other kind, 不課税 included,
            ' gives Nuki. ResetGaiTankaAndGaiKin_AllLine passes this structure to FK08.GetUriTnk
            ' and GetUriTnk_Gai.
            With m_FK08UriTnkArg
                .TOKSK_CD = m_Toksk.CD
                .TKA_SYURUI = m_Toksk.TKA_SYURUI
                .TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                    .ZeiType = FK08.FK08ZeiType.Komi
                Else
                    .ZeiType = FK08.FK08ZeiType.Nuki
                End If
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .TOKHIN_TANKA_KBN = FK01.gunyTOKHIN_TANKA_KBN
            End With

            ' Base dates are reset from the slip's own slip date and delivery date, so later
            ' lookups use the slip's dates rather than today's.
            ResetKjnDate(m_JyuNew.DEN_YMD, m_JyuNew.NOUKI_YMD, False, False, False, False)

            '消費税情報を、明細から読み込む
            ret = PullOutTaxInfoFromBdList(PO_ErrMsg)
            ' If tax information cannot be pulled from the detail lines, the load stops with focus
            ' on the estimate number. The message comes from PullOutTaxInfoFromBdList.
            If ret <> 0 Then
                PO_FocusCtl = txtMitNo
                GoTo PROC_EXIT
            End If

            ' The display is logged only after tax information has loaded. A later failure in the
            ' discount or shipment steps still leaves this log entry behind.
            FK01.FK01_WriteOpeLog("表示", "受注No: " + txtJyuNo.Text +
                                      ", 得意先コード: " + txtTokskCd.Text + ", 伝票日付: " + m_JyuNew.DEN_YMD)

            '値引情報を、明細から読み込む
            ret = PullOutNebikiInfoFromBdList(PO_ErrMsg)
            ' A failure to read discount information from the details stops the load the same way
            ' as the tax step.
            If ret <> 0 Then
                PO_FocusCtl = txtMitNo
                GoTo PROC_EXIT
            End If

            '出荷数を集計する
            ret = CalcSyukkaSurByJMeiSeq(PO_ErrMsg)
            ' Shipped quantities must be totalled per detail line before the scans below, because
            ' those scans read each line's SyukkaCnt.
            If ret <> 0 Then
                PO_FocusCtl = txtMitNo
                GoTo PROC_EXIT
            End If

            Dim nIdx As Integer
            ' Each of the three scans stops at the first detail line with a positive count. The
            ' flags are only ever set to True here. JyuSyukka is the one this method uses later,
            ' to block deletion.
            For nIdx = 0 To m_JyuNew.Bd.Count - 1
                If m_JyuNew.Bd(nIdx).SyukkaCnt > 0 Then
                    m_KanrenExist.JyuSyukka = True
                    Exit For
                End If
            Next nIdx
            For nIdx = 0 To m_JyuNew.Bd.Count - 1
                If m_JyuNew.Bd(nIdx).RelayHtuMeiCnt > 0 Then
                    m_KanrenExist.HtuHdBd = True
                    Exit For
                End If
            Next nIdx
            For nIdx = 0 To m_JyuNew.Bd.Count - 1
                If m_JyuNew.Bd(nIdx).RelaySirMeiCnt > 0 Then
                    m_KanrenExist.SirHdBd = True
                    Exit For
                End If
            Next nIdx

            ' In the edit modes every failed rule switches off all five permission flags and shows
            ' a warning. The method still returns 0, so the slip is shown but cannot be changed.
            ' In delete mode, the date and number rules clear only DbKousin.
            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Edit_2
                    ' Users without edit rights skip every lock below; the permission flags stay
                    ' as they were.
                    If m_Kengen.Edit Then
                        If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso
                                FK01.gunyINP_MIN_YMD_JYUHTU > m_JyuNew.DEN_YMD Then
                            '許容不可
                            With m_GamenKyoka
                                ' A blank lower bound means no limit. The bound and DEN_YMD are
                                ' compared as strings, so both must share one fixed-width date
                                ' layout for the comparison to order dates correctly.
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                ' In quick edit the form is shown before the warning, so the
                                ' message box appears with the loaded slip behind it.
                                MyBase.Show()
                            End If
                            MessageBox.Show("指定されたデータは、受発注入力可能年月日自(" + Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")未満のため、修正できません。",
                                    C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        ' This is the same lock as above, for a slip dated after the upper bound;
                        ' a blank bound again means no limit.
                        If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso
                                m_JyuNew.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                            '許容不可
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                MyBase.Show()
                            End If
                            MessageBox.Show("指定されたデータは、受発注入力可能年月日至(" + Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")超のため、修正できません。",
                                    C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        '採番管理マスタをもとに許容入力範囲をチェックする。
                        bIsOutOfRange = False
                        ' A MAX_NO of 0 means the range has no upper end, and only MIN_NO applies.
                        ' For example, with MIN_NO 1000 and MAX_NO 1999, slip number 1500 passes
                        ' and 2000 is out of range. With MAX_NO 0, slip number 2000 passes.
                        If m_Saiban.MAX_NO <> 0 Then
                            If m_Saiban.MIN_NO <= m_JyuNew.JDATA_NO AndAlso
                                    m_JyuNew.JDATA_NO <= m_Saiban.MAX_NO Then
                                'NOP
                            Else
                                '許容不可
                                bIsOutOfRange = True
                            End If
                        Else
                            If m_Saiban.MIN_NO <= m_JyuNew.JDATA_NO Then
                                'NOP
                            Else
                                '許容不可
                                bIsOutOfRange = True
                            End If
                        End If
                        If bIsOutOfRange Then
                            '許容不可
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                MyBase.Show()
                            End If
                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" + vbCrLf +
                                            vbCrLf +
                                            "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" + vbCrLf +
                                            "　拠点間で採番範囲が重複しないように設定されています。）",
                                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If

                        ' A customer whose usage flag is not SiyoOn was still loaded because of
                        ' the All filter above. Its slips are locked here instead.
                        If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            '許容不可
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With

                            If PI_IsQuickEdit Then
                                MyBase.Show()
                            End If

                            MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、修正できません。",
                                    C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If

                ' Deletion mainly needs DbKousin. Failed date, number and shipment checks clear
                ' only that flag, so the slip remains viewable. The customer-usage rule at the end
                ' clears all five flags.
                Case Else '削除
                    If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso
                            FK01.gunyINP_MIN_YMD_JYUHTU > m_JyuNew.DEN_YMD Then
                        '許容不可
                        m_GamenKyoka.DbKousin = False
                        ' This is the delete-mode version of the lower-bound date rule. Like the
                        ' edit-mode check, it compares strings and skips a blank bound.
                        MessageBox.Show("指定されたデータは、受発注入力可能年月日自(" + Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")未満のため、削除できません。",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso
                            m_JyuNew.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                        '許容不可
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、受発注入力可能年月日至(" + Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")超のため、削除できません。",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    '採番管理マスタをもとに許容入力範囲をチェックする。
                    bIsOutOfRange = False
                    ' This range test is the same as in edit mode: MAX_NO 0 leaves only the MIN_NO
                    ' lower bound.
                    If m_Saiban.MAX_NO <> 0 Then
                        If m_Saiban.MIN_NO <= m_JyuNew.JDATA_NO AndAlso
                                m_JyuNew.JDATA_NO <= m_Saiban.MAX_NO Then
                            'NOP
                        Else
                            '許容不可
                            bIsOutOfRange = True
                        End If
                    Else
                        If m_Saiban.MIN_NO <= m_JyuNew.JDATA_NO Then
                            'NOP
                        Else
                            '許容不可
                            bIsOutOfRange = True
                        End If
                    End If
                    If bIsOutOfRange Then
                        '許容不可
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" + vbCrLf +
                                        vbCrLf +
                                        "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" + vbCrLf +
                                        "　拠点間で採番範囲が重複しないように設定されています。）",
                                        C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    ' A slip with any shipment history cannot be deleted. JyuSyukka was set by the
                    ' first detail scan above.
                    If m_KanrenExist.JyuSyukka Then
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("受注出荷履歴が発生しているため、このデータを削除できません。",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        '許容不可
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .RowMov = False
                            .DbKousin = False
                        End With
                        If PI_IsQuickEdit Then
                            MyBase.Show()
                        End If
                        MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、削除できません。",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
            End Select

            ' Success is recorded just before the label, so every GoTo PROC_EXIT skips it and the
            ' result stays -255.
            ExitFunction = 0
PROC_EXIT:
        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names the class and
            ' method where the exception was caught. The result stays -255.
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stk.GetMethod.ReflectedType.ToString + vbCrLf + stk.GetMethod.Name
        End Try
        Return ExitFunction

    End Function

    ''' <summary>
    ''' Both check boxes are first hidden, disabled and unchecked, so any mode other than Add_2 or
    ''' Edit_2, or a screen without EditValue, leaves them off. Each box is then turned back on only
    ''' if its own permission check passes, and it always starts unchecked.
    ''' </summary>
    Private Sub SetSokudenCheck(ByVal PI_Mode As MyMode)

        Dim sMsg As String = ""

        Try
            '即日発注書印字関連
            With chkSokuden_Jyu
                .Enabled = False
                .Visible = False
                .Checked = False
            End With
            With chkSokuden_GaiJyu
                .Enabled = False
                .Visible = False
                .Checked = False
            End With
            Select Case PI_Mode
                Case MyMode.Add_2, MyMode.Edit_2
                    If m_GamenKyoka.EditValue Then
                        '即日発注書
                        With chkSokuden_Jyu
                            If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_JyuLst) Then
                                .Enabled = True
                                .Visible = True
                                .Checked = False
                            End If
                        End With

                        ' The foreign-customer box needs three conditions: a customer flagged as
                        ' Soto, a nonzero GAI_JYU_PRN_FL, and permission for
                        ' m_nKyokaKbn_GaiLstJyu.
                        If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                            '外国人即印
                            With chkSokuden_GaiJyu
                                If m_Toksk.GAI_JYU_PRN_FL <> 0 AndAlso
                                   FK01.FK01_Kengen_CanUse(m_nKyokaKbn_GaiLstJyu) Then
                                    .Enabled = True
                                    .Visible = True
                                    .Checked = False
                                End If
                            End With
                        End If
                    End If
            End Select

        Catch ex As Exception
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            sMsg = ex.Message + vbCrLf + vbCrLf + stk.GetMethod.ReflectedType.ToString + vbCrLf + stk.GetMethod.Name
        Finally
            If sMsg <> "" Then
                ' Errors are shown to the user here rather than returned, so a caller cannot tell
                ' whether the check boxes were set.
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Any value other than Cash or Mae checks the Kake button. When m_IsSkip_GenkakeFl is set, all
    ''' three buttons lose TabStop; nothing here sets it back to True.
    ''' </summary>
    Private Sub SetRadGenkakeFl(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl)

        Select Case PI_GenkakeFl
            Case FKDef.genmGenKakeFl.Cash
                radGenkakeFl_Cash.Checked = True
            Case FKDef.genmGenKakeFl.Mae
                radGenkakeFl_Mae.Checked = True
            Case Else
                radGenkakeFl_Kake.Checked = True
        End Select

        If m_IsSkip_GenkakeFl Then
            radGenkakeFl_Kake.TabStop = False
            radGenkakeFl_Cash.TabStop = False
            radGenkakeFl_Mae.TabStop = False
        End If

    End Sub

    '数量ラベル等に文字を設定する(標準設定と、０より小さい場合のみ赤色で表示)
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)

        ' A missing label is ignored. A non-numeric value leaves the label empty and black.
        ' Negative numbers turn red before formatting.
        If PI_Label Is Nothing = False Then
            With PI_Label
                If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If
                .Text = ""
                If IsNumeric(PI_Value) Then
                    Select Case PI_Label.Name
                        Case lblArariRitu.Name
                            ' CInt rounds to the nearest even number at .5, so 12.5 shows as 12%
                            ' and 13.5 as 14%.
                            .Text = CStr(CInt(PI_Value)) & "%"
                        Case lblGokeiGaika.Name
                            ' The foreign total uses GAI_KIN_KETA decimal places. With 2 places
                            ' the pattern is #,##0.00, so 1234.5 shows as 1,234.50; with 0 places
                            ' it shows as 1,235.
                            If m_Target.GAI_KIN_KETA = 0 Then
                                .Text = Format(CDec(PI_Value), "#,##0")
                            Else
                                .Text = Format(CDec(PI_Value), "#,##0." + New String("0"c, m_Target.GAI_KIN_KETA))
                            End If
                        Case Else
                            .Text = Format(CDec(PI_Value), "#,##0")
                    End Select
                End If
            End With
        End If

    End Sub

    '外貨の単価と金額のみを再計算する。２見積単位１行分 ----------------------------------------------------------------------------
    '数量を得るためにを計算済みであることが前提
    Private Function ResetGaiTankaAndGaiKin_AllLine(ByVal PI_Rate As Decimal,
                                           ByVal PI_IsTukaChanged As Boolean) As Integer

        Dim sMsg As String = ""

        Dim nDanLast As Integer
        Dim cntLine As Integer

        Try
            With m_SpdInfo
                ' Each slip line takes DanSuu grid rows. When rows may be added, the last DanSuu
                ' rows are the blank input line and are left out. For example, RowCount 10, DanSuu
                ' 2 and RowAdd give nDanLast 7, and the loop visits starting rows 0, 2, 4 and 6.
                nDanLast = spd1_Main.RowCount - 1
                If m_GamenKyoka.RowAdd Then
                    nDanLast -= .DanSuu
                End If

                Dim bIsKbn_Ins As Boolean
                Dim wDenkuCd As String
                Dim wSirCd As String
                Dim iDenkuIdx As Integer
                Dim wSyouhinCd As String
                Dim wTanka As Decimal
                Dim wSu As Decimal
                Dim wIrisu As Decimal
                Dim wZei As Decimal

                Dim wGaiTanka As Decimal

                ' Decimal places are set on the cell types of the first line's foreign price and
                ' amount cells, using the digits held in m_Target.
                If PI_IsTukaChanged Then
                    '小数桁数の設定
                    '外貨の小数桁数は、通貨マスタから引き継ぐことで、
                    '伝票単位で不変と考える。
                    '外貨単価
                    CType(spd1_Main.Cells.Item(0 + .Fld(20).Dan, .Fld(20).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = m_Target.GAI_TANKA_KETA
                    '外貨金額
                    CType(spd1_Main.Cells.Item(0 + .Fld(21).Dan, .Fld(21).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = m_Target.GAI_KIN_KETA
                End If

                For cntLine = 0 To nDanLast - .DanSuu + 1 Step .DanSuu

                    '区分
                    bIsKbn_Ins = SpdComm.GetCellValue_Boolean(spd1_Main, cntLine + .Fld(0).Dan, .Fld(0).Retu)

                    '伝区
                    wDenkuCd = SpdComm.GetCellValue_String(spd1_Main, cntLine + .Fld(38).Dan, .Fld(38).Retu)
                    ' The slip-type index is used below to read TANKA_FUGO from m_Denku, which
                    ' sets the sign of each looked-up price.
                    iDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, wDenkuCd)

                    '仕入先コード
                    wSirCd = SpdComm.GetCellValue_String(spd1_Main, cntLine + .Fld(3).Dan, .Fld(3).Retu)

                    '商品コード
                    wSyouhinCd = SpdComm.GetCellValue_String(spd1_Main, cntLine + .Fld(13).Dan, .Fld(13).Retu)

                    '入数
                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        ' Case quantities are read from the grid only when case-quantity entry is
                        ' enabled in FK01.
                        wIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, cntLine + .Fld(15).Dan, .Fld(15).Retu)
                    End If

                    '数量
                    wSu = SpdComm.GetCellValue_Decimal(spd1_Main, cntLine + .Fld(16).Dan, .Fld(16).Retu)
                    wSu = SpdComm.GetCellValue_Decimal(spd1_Main, cntLine + .Fld(17).Dan, .Fld(17).Retu)

                    ' For yen, a new unit price is looked up only when the currency changed. The
                    ' price is made positive and then multiplied by TANKA_FUGO, so 500 with a sign
                    ' of -1 becomes -500. SpdInput_On_Tanka runs for every line, changed or not.
                    If m_Target.TUKA_CD = "JPY" Then
                        '通貨が円なら、外貨のフィールドは、設定しない。
                        If PI_IsTukaChanged Then
                            FK08.GetUriTnk(m_FK08UriTnkArg, txtNounyuCd.Text, wSirCd, wSyouhinCd, wSu, wIrisu, wZei, wTanka, FK08.FK08GetUriTnk_SorceTable.None, FKDef.genmKakerituYouhi.Need)
                            wTanka = Math.Abs(wTanka) * CDec(m_Denku(iDenkuIdx).TANKA_FUGO)
                            '単価
                            SpdComm.SetCellValue_Decimal(spd1_Main, cntLine + .Fld(24).Dan, .Fld(24).Retu, wTanka, False)
                        End If
                        SpdInput_On_Tanka(cntLine, False)
                    Else
                        ' For a foreign currency, the price lookup receives the currency code and
                        ' the foreign price digits, and the sign rule matches the yen branch.
                        ' SpdInput_On_GaiTanka runs for every line.
                        If PI_IsTukaChanged Then
                            FK08.GetUriTnk_Gai(m_FK08UriTnkArg, wSirCd, wSyouhinCd, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, wSu, wIrisu, wZei, wGaiTanka, FK08.FK08GetUriTnk_SorceTable.None, FKDef.genmKakerituYouhi.Need)
                            wGaiTanka = Math.Abs(wGaiTanka) * CDec(m_Denku(iDenkuIdx).TANKA_FUGO)
                            '外貨単価
                            SpdComm.SetCellValue_Decimal(spd1_Main, cntLine + .Fld(20).Dan, .Fld(20).Retu, wGaiTanka, False)
                        End If
                        SpdInput_On_GaiTanka(cntLine, False)
                    End If

                    ' Line styling is reapplied only after a currency change, and lines whose
                    ' first field reads True are skipped.
                    If PI_IsTukaChanged Then
                        If bIsKbn_Ins Then
                            'NOP
                        Else
                            '行修飾の設定
                            SpdSetCellState_OneLine(cntLine)
                        End If
                    End If
                Next cntLine

                '合計欄の再計算
                RefreshTotal(-1)

                ' The grid is repainted only when the currency changed, because only then were
                ' decimal places and styles altered.
                If PI_IsTukaChanged Then
                    spd1.Refresh()
                End If

            End With

        Catch ex As Exception
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            sMsg = ex.Message + vbCrLf + vbCrLf + stk.GetMethod.ReflectedType.ToString + vbCrLf + stk.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' The function always returns 0. Errors are reported through the message box in Finally,
        ' so callers cannot detect a failure from the result.
        Return 0
    End Function

End Class
