' Loads an existing sales slip into the form for editing or deletion and decides what the user may
' still change; it also holds helpers for base dates, the cost-calculation radio buttons and
' numeric labels. ErrCheck_Edit_1 reads the slip by m_Target.DATA_NO into m_UriOld and copies it
' to m_UriNew. It then fills the header controls, loads the customer and prepares m_FK08UriTnkArg.
' Next it calls ResetKjnDate and the list-extraction helpers, and only then runs the permission
' checks. Those checks do not fail the call: they clear flags in m_GamenKyoka and show a message,
' so a locked slip still loads and displays. ResetKjnDate keeps m_PreVal in step with m_KjnDate so
' that tax rates, cost prices and the exchange rate are re-fetched only when their base date
' actually changes.
Imports MiteRio.FkConst
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "픴定数"
#End Region

#Region "픴列挙型"
#End Region

#Region "픴変数"
#Region "  　構造体"

#End Region

#Region "  　クラス"
#End Region

#Region "  　構造体（売上データ配列）"
#End Region

#Region "  　構造体（得意先マスタ配列）"

#End Region

#End Region

#Region "픴表示制御関数"
    ''' <summary>
    ''' 編集時チェック関数（コントロール項目用）
    ''' </summary>
    ''' <param name="PO_FocusCtl">フォーカスセットコントロール設定値</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_IsQuickEdit">クイック編集実行時要否</param>
    ''' <returns>エラー内容(0 = 正常、それ以外 = 異常)</returns>
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String _
                        , Optional ByVal PI_IsQuickEdit As Boolean = False) As Integer

        ' Starts at -255 and becomes 0 only at the normal end or at the billing-confirmed early
        ' exit. Every Exit Function before that, and any exception, leaves -255, with PO_ErrMsg
        ' and usually PO_FocusCtl (txtDenNo) set for the caller.
        ErrCheck_Edit_1 = -255
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""
            Dim RtnInt As Integer

            Call FK01_GetUnyoInfoComm(PO_ErrMsg)

            If PI_IsQuickEdit = False Then
                ' Outside quick edit the user must have typed a slip number. In quick edit the
                ' slip is identified by m_Target.DATA_NO alone, and txtDenNo is filled from the
                ' loaded slip further down.
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    Exit Function
                End If
            End If

            ' The slip is looked up by m_Target.DATA_NO, not by the text in txtDenNo. A return of
            ' 15 gets a not-found or already-deleted message depending on the mode. Any other
            ' nonzero code keeps whatever message GetOneDenpyo wrote into PO_ErrMsg.
            RtnInt = m_clsUri.GetOneDenpyo(m_Target.DATA_NO, m_UriOld, PO_ErrMsg, False)
            If RtnInt <> 0 Then
                PO_FocusCtl = txtDenNo
                If RtnInt = 15 Then
                    If PI_IsQuickEdit Then
                        PO_ErrMsg = "指定された売上伝票は既に削除されています。" & vbCrLf _
                                    & "（売上データヘッダ　データNo[" & CStr(m_Target.DATA_NO) & "]）"
                    Else
                        PO_ErrMsg = "入力された伝票Noは存在しません。"
                    End If
                End If
                Exit Function
            End If

            If PI_IsQuickEdit Then
                txtDenNo.Text = m_UriOld.DEN_NO
                ' Clearing Modified marks the number as loaded by code rather than typed, as is
                ' done for txtJyuNo and txtTokskCd below.
                txtDenNo.Modified = False
            End If

            ' From here the method reads only m_UriNew. The copied header fields on m_Target are
            ' what the tax-mode warning and m_FK08UriTnkArg compare against.
            m_UriNew = m_UriOld.Clone
            m_Target.JDATA_NO = m_UriNew.JDATA_NO
            m_Target.GENKAKE_FL = m_UriNew.GENKAKE_FL
            m_Target.TAX_PROC_FL = m_UriNew.TAX_PROC_FL
            m_Target.MEMO = m_UriNew.MEMO

            With m_UriNew
                txtJyuNo.Text = .JYU_NO
                txtJyuNo.Modified = False
                txtTokskCd.Text = .TOKSK_CD
                txtTokskCd.Modified = False
                txtTokskNm1.Text = .TOKSK_NM1
                txtTokskNm2.Text = .TOKSK_NM2

                ' The tax-mode combo is set from the slip's own TAX_PROC_FL, not from the
                ' customer's current setting.
                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
            End With

            ' The code after this reads the customer into m_Toksk and the billing data into
            ' m_Seqsk. A return of 15 means the slip's customer code no longer exists in the
            ' customer master, and loading stops.
            RtnInt = GetTokskStruct(m_UriNew.TOKSK_CD, m_UriNew.SEQSK_CD, MstDef.defFindSiyoKbn.All)
            If RtnInt <> 0 Then
                PO_FocusCtl = txtDenNo
                If RtnInt = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf _
                                & "指定伝票の得意先コード（" & m_UriNew.TOKSK_CD & "）が得意先マスタから削除されているため、" & vbCrLf _
                                & "処理を続行できません"
                End If
                Exit Function
            End If

            '税処理区分が異なっている場合は警告
            If m_Toksk.TAX_PROC_FL <> m_Target.TAX_PROC_FL Then
                ' The warning compares the customer's current tax mode with the one saved on the
                ' slip. strBefTaxProcNm is the customer's mode and strAftTaxProcNm is the slip's.
                ' Any value outside the four listed modes is shown as non-taxable. The message
                ' only informs and does not block loading.
                Dim strBefTaxProcNm, strAftTaxProcNm As String

                Select Case m_Toksk.TAX_PROC_FL
                    Case genmTaxProcFl.SeiqSoto : strBefTaxProcNm = "請求時外税"
                    Case genmTaxProcFl.DenSoto : strBefTaxProcNm = "伝票毎外税"
                    Case genmTaxProcFl.DenUti : strBefTaxProcNm = "伝票毎内税"
                    Case genmTaxProcFl.DenMeisaiSoto : strBefTaxProcNm = "明細毎外税"
                    Case Else : strBefTaxProcNm = "不課税"
                End Select
                Select Case m_Target.TAX_PROC_FL
                    Case genmTaxProcFl.SeiqSoto : strAftTaxProcNm = "請求時外税"
                    Case genmTaxProcFl.DenSoto : strAftTaxProcNm = "伝票毎外税"
                    Case genmTaxProcFl.DenUti : strAftTaxProcNm = "伝票毎内税"
                    Case genmTaxProcFl.DenMeisaiSoto : strAftTaxProcNm = "明細毎外税"
                    Case Else : strAftTaxProcNm = "不課税"
                End Select
                MessageBox.Show("【注意】" & vbCrLf _
                                 & "この伝票の税処理区分は " & strAftTaxProcNm & " ですが、" & vbCrLf _
                                 & "得意先の税処理区分は " & strBefTaxProcNm & " に変更されています。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' Pricing arguments come from the customer master. The tax type is provisional: for
            ' example, a slip with DenMeisaiSoto gets Nuki and only DenUti gets Komi, until the
            ' values pulled from the list overwrite it.
            With m_FK08UriTnkArg
                .TOKSK_CD = m_Toksk.CD
                .TKA_SYURUI = m_Toksk.TKA_SYURUI
                .TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE
                'あとで一覧データからの再取得で上書きされるから、仮で取り込んでおく
                If m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                    .ZeiType = FK08.FK08ZeiType.Komi
                Else
                    .ZeiType = FK08.FK08ZeiType.Nuki
                End If
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .TOKHIN_TANKA_KBN = FK01.gunyTOKHIN_TANKA_KBN
            End With

            '基準日付の再取得
            Call ResetKjnDate(m_UriNew.DEN_YMD, m_UriNew.HAIT_YMD, False, False, True)

            ' ResetKjnDate just above runs with tax-rate and foreign-price resets off and the
            ' cost-price reload on, so the slip's stored rates survive. A slip numbered 999999999
            ' (the messages below call it billing-time lump-sum tax data) skips extracting tax and
            ' discount info from the list.
            If m_UriNew.DEN_NO <> 999999999 Then
                '一覧に取り込まれているデータから税消費税を取り出す（再計算しない）
                RtnInt = PullOutTaxInfoFromBdList(PO_ErrMsg)
                If RtnInt <> 0 Then
                    PO_FocusCtl = txtDenNo
                    Exit Function
                End If
                '一覧に取り込まれているデータから値引入力情報を取り出す
                RtnInt = PullOutNebikiInfoFromBdList(PO_ErrMsg)
                If RtnInt <> 0 Then
                    PO_FocusCtl = txtDenNo
                    Exit Function
                End If
            End If

            ' The view is logged after the slip has loaded and before any permission decision, so
            ' locked slips are logged too.
            FK01_WriteOpeLog("表示", "売上No: " & txtDenNo.Text & ", " & "得意先コード: " & txtTokskCd.Text & ", " & "伝票日付: " & m_UriNew.DEN_YMD)

            '---------------------------
            '修正・削除権判定
            '---------------------------
            '請求確定日チェック
            If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                ' Both dates pass through Com06_99toDD and are compared as strings. This orders
                ' them correctly only while both come back in the same fixed-width year-month-day
                ' form. The slip's closing date (SIME_YMD), not its slip date, is checked against
                ' the billing-confirmed date.
                Dim strSeikakuYmd As String = Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                Dim strDenYmd As String = Com06_99toDD(m_UriNew.SIME_YMD)
                Dim strDispYmd As String = ToYMDFormat(strDenYmd, FORMAT_DATE_TYPE.SLASH_YMD)
                If strSeikakuYmd >= strDenYmd Then
                    With m_GamenKyoka
                        .EditValue = False
                        .RowAdd = False
                        .RowDel = False
                        .RowMov = False
                        .DbKousin = False
                    End With
                    If PI_IsQuickEdit Then
                        Me.Show() '処理後に最前面に表示されないため追加
                    End If
                    MessageBox.Show(strDispYmd & "の請求確定済みのため、変更できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Returns 0 at once, so the date-range, numbering, transfer and
                    ' customer-status checks below never run for a billing-confirmed slip; every
                    ' permission flag is already off.
                    ErrCheck_Edit_1 = 0
                    Exit Function
                End If
            End If

            ' Edit_1 and Edit_2 are the editing modes. Any other mode takes the delete branch,
            ' whose messages speak of deletion. In edit modes the checks run only when
            ' m_Kengen.Edit is set.
            If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Edit_2 Then
                If m_Kengen.Edit Then
                    ' An empty setting means no lower limit. Each failing check shows its own
                    ' message, so one slip can produce several warnings in a row.
                    If Trim(gunyINP_MIN_YMD) <> "" Then
                        If gunyINP_MIN_YMD > m_UriNew.DEN_YMD Then
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                Me.Show() '処理後に最前面に表示されないため追加
                            End If
                            MessageBox.Show("指定されたデータは、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) _
                                             & ")未満のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                    If Trim(gunyINP_MAX_YMD) <> "" Then
                        If m_UriNew.DEN_YMD > gunyINP_MAX_YMD Then
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                Me.Show() '処理後に最前面に表示されないため追加
                            End If
                            MessageBox.Show("指定されたデータは、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) _
                                             & ")超のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                    ' A MAX_NO of 0 means no upper bound. For example, with MIN_NO 1000 and MAX_NO
                    ' 0, DATA_NO 500 is out of range but 5000 is not. With MAX_NO 2000, 5000 is
                    ' out of range as well.
                    Dim IsOverSaiban As Boolean = False
                    '通常時採番管理外チェックは売上No（伝票No）で行う
                    If m_Saiban.MAX_NO <> 0 Then
                        ' The numbering range is checked against the slip's own DATA_NO, when
                        ' editing as when deleting.
                        If (m_Saiban.MIN_NO > m_UriNew.DATA_NO) OrElse (m_UriNew.DATA_NO > m_Saiban.MAX_NO) Then
                            IsOverSaiban = True
                        End If
                    Else
                        If (m_Saiban.MIN_NO > m_UriNew.DATA_NO) Then
                            IsOverSaiban = True
                        End If
                    End If
                    If IsOverSaiban Then
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .RowMov = False
                            .DbKousin = False
                        End With
                        If PI_IsQuickEdit Then
                            Me.Show() '処理後に最前面に表示されないため追加
                        End If
                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & vbCrLf _
                                         & "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf _
                                         & "　拠点間で採番範囲が重複しないように設定されています。）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    ' Row add, delete and move are always off for this slip number. Value editing
                    ' and saving are turned off as well only when gunyUSE_ZEIDENPYU is Ari.
                    If m_UriNew.DEN_NO = 999999999 Then
                        With m_GamenKyoka
                            .RowAdd = False
                            .RowDel = False
                            .RowMov = False
                        End With
                        If gunyUSE_ZEIDENPYU = genmKyokaKbn.Ari Then
                            With m_GamenKyoka
                                .EditValue = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                Me.Show() '処理後に最前面に表示されないため追加
                            End If
                            MessageBox.Show("指定されたデータは請求時一括消費税データです。" & vbCrLf _
                                             & "現在の運用設定では、この画面で修正することはできません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                    ' A transferred slip stays editable only when gunyTENKIKYOKA_KBN is Ari.
                    If m_UriNew.TENSO_FL = genmTensoFl.Sumi Then
                        If gunyTENKIKYOKA_KBN <> genmKyokaKbn.Ari Then
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If PI_IsQuickEdit Then
                                Me.Show() '処理後に最前面に表示されないため追加
                            End If
                            MessageBox.Show("指定されたデータは転記済みのため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                    ' The customer was loaded with the All filter, so an inactive customer arrives
                    ' here. Such a customer locks the slip completely.
                    If m_Toksk.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .RowMov = False
                            .DbKousin = False
                        End With
                        If PI_IsQuickEdit Then
                            Me.Show() '処理後に最前面に表示されないため追加
                        End If
                        MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                ' In delete mode the date, numbering, lump-sum tax and transfer checks clear only
                ' DbKousin, leaving the edit flags as they were. Only the customer-status check
                ' below clears every flag.
                If Trim(gunyINP_MIN_YMD) <> "" Then
                    If gunyINP_MIN_YMD > m_UriNew.DEN_YMD Then
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) _
                                         & ")未満のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
                If Trim(gunyINP_MAX_YMD) <> "" Then
                    If m_UriNew.DEN_YMD > gunyINP_MAX_YMD Then
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) _
                                         & ")超のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If

                Dim IsOverSaiban As Boolean = False
                If m_Saiban.MAX_NO <> 0 Then
                    If (m_Saiban.MIN_NO > m_UriNew.DATA_NO) OrElse (m_UriNew.DATA_NO > m_Saiban.MAX_NO) Then
                        IsOverSaiban = True
                    End If
                Else
                    If (m_Saiban.MIN_NO > m_UriNew.DATA_NO) Then
                        IsOverSaiban = True
                    End If
                End If
                If IsOverSaiban Then
                    m_GamenKyoka.DbKousin = False
                    MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & vbCrLf _
                                     & "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf _
                                     & "　拠点間で採番範囲が重複しないように設定されています。）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If m_UriNew.DEN_NO = 999999999 Then
                    If gunyUSE_ZEIDENPYU = genmKyokaKbn.Ari Then
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは請求時一括消費税データです。" & vbCrLf _
                                         & "現在の運用設定では、この画面で削除することはできません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If

                If m_UriNew.TENSO_FL = genmTensoFl.Sumi Then
                    If gunyTENKIKYOKA_KBN <> genmKyokaKbn.Ari Then
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは転記済みのため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If

                If m_Toksk.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                    With m_GamenKyoka
                        .EditValue = False
                        .RowAdd = False
                        .RowDel = False
                        .RowMov = False
                        .DbKousin = False
                    End With
                    If PI_IsQuickEdit Then
                        Me.Show() '処理後に最前面に表示されないため追加
                    End If
                    MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

            ' All permission outcomes are carried in m_GamenKyoka. Reaching here always returns 0,
            ' however many restrictions were applied.
            ErrCheck_Edit_1 = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message names this class and method.
            ' The return value stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 原価計算フラグ関連画面制御処理
    ''' </summary>
    ''' <param name="PI_GenkakeFl">原価計算フラグ（列挙型）</param>
    Private Sub SetRadGenkakeFl(ByVal PI_GenkakeFl As genmGenKakeFl)
        '原価計算フラグラジオボタン
        Select Case PI_GenkakeFl
            ' Any value other than Cash or Mae selects the Kake button.
            Case genmGenKakeFl.Cash
                radGenkakeFl_Cash.Checked = True
            Case genmGenKakeFl.Mae
                radGenkakeFl_Mae.Checked = True
            Case Else
                radGenkakeFl_Kake.Checked = True
        End Select
        If m_IsSkip_GenkakeFl Then
            ' TabStop is only ever switched off here, so once m_IsSkip_GenkakeFl has applied, a
            ' later call with the flag cleared does not restore it.
            radGenkakeFl_Kake.TabStop = False
            radGenkakeFl_Cash.TabStop = False
            radGenkakeFl_Mae.TabStop = False
        End If
    End Sub

    ''' <summary>
    ''' 数値データを整形して対象ラベルに表示する
    ''' </summary>
    ''' <param name="PI_Label">対象ラベル（メソッド内で初期化処理あり）</param>
    ''' <param name="PI_Value">整形前の値</param>
    Private Overloads Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)
        ' A Nothing label is ignored. A non-numeric value, Nothing included, leaves the label
        ' empty in black, and only numeric negatives turn red.
        If PI_Label IsNot Nothing Then
            With PI_Label
                If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                    .ForeColor = System.Drawing.Color.Red
                Else
                    .ForeColor = System.Drawing.Color.Black
                End If
                .Text = ""
                If IsNumeric(PI_Value) Then
                    Select Case PI_Label.Name
                        Case lblArariRitu.Name
                            ' CInt rounds half to even, so 12.5 shows as "12%" and 13.5 as "14%".
                            .Text = CInt(PI_Value) & "%"
                        Case lblGokeiGaika.Name
                            ' GAI_KIN_KETA sets the number of decimals. For example, 2 builds
                            ' "#,##0.00", so 1234.5 shows as "1,234.50", while 0 shows whole
                            ' numbers only.
                            If m_Target.GAI_KIN_KETA = 0 Then
                                .Text = Format(CDec(PI_Value), "#,##0")
                            Else
                                .Text = Format(CDec(PI_Value), "#,##0." & New String("0"c, m_Target.GAI_KIN_KETA))
                            End If
                        Case Else
                            ' Every other label shows a grouped whole number, so 1234567 becomes
                            ' "1,234,567".
                            .Text = Format(CDec(PI_Value), "#,##0")
                    End Select
                End If
            End With
        End If
    End Sub

    ''' <summary>基準日付の再設定と関連データの再取得</summary>
    ''' <param name="PI_DenYmd">伝票日付</param>
    ''' <param name="PI_HaitYmd">配達日付</param>
    ''' <param name="PI_ResetZeirit_AllLine">全行の税率を再取得要否</param>
    ''' <param name="PI_ResetGaiTankaAndGaiKin_AllLine">全行の外貨単価・外貨金額を再計算要否</param>
    ''' <param name="PI_ResetGentnk_AllLine">全行の原単価を再読込要否</param>
    Private Sub ResetKjnDate(ByVal PI_DenYmd As String, ByVal PI_HaitYmd As String, Optional ByVal PI_ResetZeirit_AllLine As Boolean = True _
                             , Optional ByVal PI_ResetGaiTankaAndGaiKin_AllLine As Boolean = True, Optional ByVal PI_ResetGentnk_AllLine As Boolean = True)
        ' Errors are collected in strErrMsg and shown in Finally. A Nothing date argument fails at
        ' Trim and ends up as that message.
        Dim strErrMsg As String = ""
        Dim strNewTaxKjnYmd As String = ""
        Dim strNewGenkaKjnYmd As String = ""
        Dim IsChangedTotal As Boolean = False   '合計値が変更されたか？

        Try
            PI_DenYmd = PI_DenYmd.Trim
            PI_HaitYmd = PI_HaitYmd.Trim
            With m_KjnDate
                '税率基準日付
                If PI_DenYmd <> "" Then
                    ' The tax, rate and cost base dates all follow the slip date and fall back to
                    ' the start-up system date when the slip date is blank.
                    .TaxKjnYmd = PI_DenYmd
                Else
                    .TaxKjnYmd = .StartUpSysYmd
                End If
                '掛率基準日付
                If PI_DenYmd <> "" Then
                    .RateKjnYmd = PI_DenYmd
                Else
                    .RateKjnYmd = .StartUpSysYmd
                End If
                '原単価基準日付
                If PI_DenYmd <> "" Then
                    .GenkaKjnYmd = PI_DenYmd
                Else
                    .GenkaKjnYmd = .StartUpSysYmd
                End If

                '在庫基準日付
                If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd AndAlso PI_HaitYmd <> "" Then
                    ' The stock base date uses the delivery date only when the stock-basis setting
                    ' is HaitYmd and a delivery date is given. Otherwise it follows the same
                    ' fallback as the other dates.
                    .ZaikoKjnYmd = PI_HaitYmd
                ElseIf PI_DenYmd <> "" Then
                    .ZaikoKjnYmd = PI_DenYmd
                Else
                    .ZaikoKjnYmd = .StartUpSysYmd
                End If
            End With

            '前回値再取得チェック
            If m_PreVal.TaxKjnYmd <> m_KjnDate.TaxKjnYmd Then
                '前回値をセット
                m_PreVal.TaxKjnYmd = m_KjnDate.TaxKjnYmd
                ' m_PreVal is updated even when the reset flag is False. The new date therefore
                ' counts as applied, and a later call with the same date will not re-fetch tax
                ' rates. The call from ErrCheck_Edit_1 relies on this to keep stored rates.
                If PI_ResetZeirit_AllLine Then strNewTaxKjnYmd = m_KjnDate.TaxKjnYmd
            End If
            If m_PreVal.GenkaKjnYmd <> m_KjnDate.GenkaKjnYmd Then
                '前回値をセット
                m_PreVal.GenkaKjnYmd = m_KjnDate.GenkaKjnYmd
                ' The same rule holds for cost prices: the date is recorded whether or not
                ' PI_ResetGentnk_AllLine asks for the reload.
                If PI_ResetGentnk_AllLine Then strNewGenkaKjnYmd = m_KjnDate.GenkaKjnYmd
            End If
            'いずれかの基準日が変更されたら
            If strNewTaxKjnYmd <> "" OrElse strNewGenkaKjnYmd <> "" Then
                ' An empty date tells ResetZeiritAndGentanka_AllLine to leave that part alone. A
                ' positive return means line amounts changed, so totals are refreshed at the end.
                If ResetZeiritAndGentanka_AllLine(strNewTaxKjnYmd, strNewGenkaKjnYmd) > 0 Then IsChangedTotal = True
            End If

            ' The exchange rate is re-fetched only for a non-JPY currency whose rate base date
            ' changed. The rate box is updated only when the fetched rate differs from the current
            ' one.
            If m_PreVal.RateKjnYmd <> m_KjnDate.RateKjnYmd Then
                '前回値をセット
                m_PreVal.RateKjnYmd = m_KjnDate.RateKjnYmd
                If m_Target.TUKA_CD <> "JPY" Then
                    Dim dec掛率 As Decimal = FK25_GetRate(m_Target.TUKA_CD, m_KjnDate.RateKjnYmd)
                    If txtRate.Value <> dec掛率 Then
                        '掛率変更が行われていればセット
                        txtRate.Value = dec掛率
                        txtRate.Modified = False
                        '外貨単価、外貨金額更新指示が出ていれば
                        If PI_ResetGaiTankaAndGaiKin_AllLine Then
                            ' Recomputing foreign prices does not set IsChangedTotal, so it alone
                            ' does not trigger RefreshTotal here.
                            ResetGaiTankaAndGaiKin_AllLine(dec掛率, False)
                        End If
                    End If
                End If
            End If

            ' Minus one is passed to RefreshTotal, and this runs only when tax rates or cost
            ' prices were reloaded with changes.
            If IsChangedTotal Then RefreshTotal(-1)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
