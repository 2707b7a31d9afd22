' Loads an existing purchase order into the form, or starts a new one from a received order, and
' decides what the user may do with it. ErrCheck_Edit_1 reads the order header by
' m_Target.HDATA_NO and clones it into m_HtuNew. It then fills the screen, looks up the supplier,
' builds m_FK08SirTnkArg and resets the reference dates. Finally it clears flags in m_GamenKyoka
' when date, numbering-range, receipt-history or supplier-usage rules fail. ErrCheck_JyuDoujiHtu_1
' takes a number, the supplier and the received order, then converts it into m_HtuNew.
' ResetKjnDate derives the tax, rate and stock reference dates and, when they change, drives
' ResetZeirit_AllLine and RefreshTotal. The checks return 0 on success, 15 for missing data and
' -255 otherwise.
Imports FarPoint.Win.Spread
Imports LornefenTscCtl.TscCalendarEx
Imports ReportCtl

Partial Public Class FRM_D21_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数定義"
#End Region

#Region "列挙体定義"

#End Region

#Region "メンバ定数"
    ' スプレッド列対応情報

    ' 処理モード

    ' 画面権限

    ' データ入力可能年月日

    ' 画面の選択対象情報、行単位情報

    ' 保持中の受注データヘッダー情報

    ' 処理中の発注データ関連情報

    ' 選択中の仕入先情報

    ' 税率マスタ情報

    ' 採番管理マスタ情報

    ' 伝票内共通部品へ渡す税処理関連日付情報

#End Region

#Region "コントロール"
#End Region

#Region "中分類のメソッド"
    ''' <summary>
    ''' キー情報からデータの特定
    ''' </summary>
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByRef PO_ErrMsg As String,
            Optional ByVal PI_IsQuickEdit As Boolean = False) As Integer
        ' The result starts at -255, so every Exit Try and any exception leave a failure code;
        ' only reaching the end of the Try sets 0. Both outputs are cleared first, so callers see
        ' Nothing and an empty message unless a check fills them.
        ErrCheck_Edit_1 = -255
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' Only the normal path requires a typed order number. The header read below uses
            ' m_Target.HDATA_NO in both modes, not the text box.
            If Not PI_IsQuickEdit Then
                ' 発注No
                If Me.txtHtuNo.Text = "" Then
                    ' 発注No入力なし
                    PO_FocusCtl = Me.txtHtuNo
                    PO_ErrMsg = "発注Noを入力して下さい。"
                    Exit Try
                End If
            End If

            Dim WW_Ret As Integer = 0

            ' 発注データヘッダー読込
            WW_Ret = Me.m_clsHtu.GetOneDenpyo(Me.m_Target.HDATA_NO, m_HtuOld, PO_ErrMsg, False)
            ' Code 15 is treated as "not found" and gets a mode-specific message. Any other
            ' non-zero code keeps whatever message GetOneDenpyo put into PO_ErrMsg.
            If WW_Ret <> 0 Then
                PO_FocusCtl = Me.txtHtuNo
                If WW_Ret = 15 Then
                    If PI_IsQuickEdit Then
                        PO_ErrMsg = "指定された発注伝票は既に削除されています。" & vbCrLf
                        PO_ErrMsg &= "（発注データヘッダ　データNo[" & Me.m_Target.HDATA_NO & "]）"
                    Else
                        PO_ErrMsg = "入力された発注Noは存在しません。"
                    End If
                End If
                Exit Try
            Else
                ' On quick edit the number box is filled from the loaded header, and Modified is
                ' reset so the value counts as unchanged.
                If PI_IsQuickEdit Then Me.txtHtuNo.Text = m_HtuOld.HTU_NO : Me.txtHtuNo.Modified = False
            End If

            '処理用クラスへコピー
            Me.m_HtuNew = Me.m_HtuOld.Clone

            ' 画面表示対象項目情報へコピー
            With Me.m_Target
                ' These header values become the working state of the screen; TAX_PROC_FL here,
                ' not the supplier master's, decides the tax type set below.
                .JDATA_NO = Me.m_HtuNew.JDATA_NO
                .GENKAKE_FL = Me.m_HtuNew.GENKAKE_FL
                .TAX_PROC_FL = Me.m_HtuNew.TAX_PROC_FL
                .MEMO = Me.m_HtuNew.MEMO
            End With

            With Me.m_HtuNew
                'データ出力
                Me.txtJyuNo.Text = .JYU_NO : Me.txtJyuNo.Modified = False
                Me.txtSirskCd.Text = .SIRSK_CD : Me.txtSirskCd.Modified = False
                Me.txtSirskNm1.Text = .SIRSK_NM1
                Me.txtSirskNm2.Text = .SIRSK_NM2
                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
            End With
            ' 仕入先情報取得
            WW_Ret = Me.GetSirskStruct(Me.m_HtuNew.SIRSK_CD, "", MstDef.defFindSiyoKbn.All)
            ' The supplier is searched across all usage states, so an inactive supplier still
            ' loads and is handled later by the SIYO_KBN checks. Only code 15 (supplier deleted
            ' from the master) gets its own message.
            If WW_Ret <> 0 Then
                PO_FocusCtl = Me.txtHtuNo
                If WW_Ret = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf
                    PO_ErrMsg &= "指定伝票の仕入先コード（" & Me.m_HtuNew.SIRSK_CD & "）が仕入先マスタから削除されているため、" & vbCrLf
                    PO_ErrMsg &= "処理を続行できません"
                End If
                Exit Try
            End If

            ' 税処理区分不一致はメッセージ表示してスルー
            If m_Sirsk.TAX_PROC_FL <> m_Target.TAX_PROC_FL Then
                ' A tax-flag mismatch only informs the user and the order keeps its stored flag.
                ' Any value other than the four named cases is labelled non-taxable in both texts.
                Dim WW_Txt1 As String '仕入先マスタの税処理区分
                Dim WW_Txt2 As String '表示中伝票の税処理区分
                Select Case m_Sirsk.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        WW_Txt1 = "支払時外税"
                    Case FKDef.genmTaxProcFl.DenSoto
                        WW_Txt1 = "伝票毎外税"
                    Case FKDef.genmTaxProcFl.DenUti
                        WW_Txt1 = "伝票毎内税"
                    Case FKDef.genmTaxProcFl.DenMeisaiSoto
                        WW_Txt1 = "明細毎外税"
                    Case Else
                        WW_Txt1 = "不課税"
                End Select
                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        WW_Txt2 = "支払時外税"
                    Case FKDef.genmTaxProcFl.DenSoto
                        WW_Txt2 = "伝票毎外税"
                    Case FKDef.genmTaxProcFl.DenUti
                        WW_Txt2 = "伝票毎内税"
                    Case FKDef.genmTaxProcFl.DenMeisaiSoto
                        WW_Txt2 = "明細毎外税"
                    Case Else
                        WW_Txt2 = "不課税"
                End Select
                MessageBox.Show("【注意】" & vbCrLf &
                        "この伝票の税処理区分は " & WW_Txt2 & " ですが、" & vbCrLf &
                        "仕入先の税処理区分は " & WW_Txt1 & " に変更されています。",
                        C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' The unit-price argument takes its values from the supplier master, but the tax type
            ' from the order. Only DenUti gives Komi; every other flag gives Nuki, e.g.
            ' DenMeisaiSoto → Nuki.
            Me.m_FK08SirTnkArg.SIRSK_CD = Me.m_Sirsk.CD
            Me.m_FK08SirTnkArg.TKA_SYURUI = Me.m_Sirsk.TKA_SYURUI
            Me.m_FK08SirTnkArg.TKA_KAKE_RATE = Me.m_Sirsk.TKA_KAKE_RATE
            If Me.m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                Me.m_FK08SirTnkArg.ZeiType = FK08.FK08ZeiType.Komi
            Else
                Me.m_FK08SirTnkArg.ZeiType = FK08.FK08ZeiType.Nuki
            End If
            Me.m_FK08SirTnkArg.TAX_HSU_FL = Me.m_Sirsk.TAX_HSU_FL
            Me.m_FK08SirTnkArg.KNG_HSU_FL = Me.m_Sirsk.KNG_HSU_FL
            Me.m_FK08SirTnkArg.SIRHIN_TANKA_KBN = FK01.gunySIRHIN_TANKA_KBN

            ' 入力可能年月日関連
            Me.ResetKjnDate(Me.m_HtuNew.DEN_YMD, Me.m_HtuNew.NOUKI_YMD, False, False, False)
            ' 税率マスタまわり情報作成
            WW_Ret = PullOutTaxInfoFromBdList(PO_ErrMsg)
            ' ResetKjnDate above was called with all three reset flags False, so loading never
            ' rewrites row tax rates, foreign prices or row due dates. It only refreshes the
            ' reference dates and possibly the rate box.
            If WW_Ret <> 0 Then
                PO_FocusCtl = Me.txtHtuNo
                Exit Try
            End If

            ' The operation log is written only after the header, supplier and tax information
            ' were all loaded without error.
            FK01.FK01_WriteOpeLog("表示", "発注No: " & Me.txtHtuNo.Text & ", 仕入先コード: " & Me.txtSirskCd.Text & ", 伝票日付: " & Me.m_HtuNew.DEN_YMD)

            ' 発注データの親子関係から受入数を算出
            WW_Ret = Me.CalcNyuukaSurByHMeiSeq(PO_ErrMsg)
            ' After this call, the loop below reads NyuukaCnt from each m_HtuNew.Bd row.
            If WW_Ret <> 0 Then
                PO_FocusCtl = Me.txtHtuNo
                Exit Try
            End If

            ' 関連データ有無情報フラグ
            Dim WW_HMeiNo As Integer
            ' The loop stops at the first row with a receipt count above zero. With no rows, or
            ' none received, the flag is left as it was; this method never clears it.
            For WW_HMeiNo = 0 To Me.m_HtuNew.Bd.Count - 1
                If Me.m_HtuNew.Bd(WW_HMeiNo).NyuukaCnt > 0 Then Me.m_KanrenExist.HtuNyuuka = True : Exit For
            Next

            ' 処理モード別の更新可否チェック
            Select Case Me.m_Mode
                ' Edit modes run the checks only when the user has edit rights. Each failed check
                ' turns off all five permission flags and warns, but the method still returns 0,
                ' so the order is shown read-only. The checks do not stop each other, so several
                ' messages can appear in a row.
                Case MyMode.Edit_1, MyMode.Edit_2
                    ' 修正
                    If Me.m_Kengen.Edit Then
                        ' A blank bound means no limit. The bounds and DEN_YMD are compared as
                        ' strings, which orders dates correctly only when both use the same
                        ' fixed-width digit form.
                        If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                            If FK01.gunyINP_MIN_YMD > Me.m_HtuNew.DEN_YMD Then
                                Me.m_GamenKyoka.EditValue = False
                                Me.m_GamenKyoka.RowAdd = False
                                Me.m_GamenKyoka.RowDel = False
                                Me.m_GamenKyoka.RowMov = False
                                Me.m_GamenKyoka.DbKousin = False

                                ' In quick edit the form is shown first, so the warning appears
                                ' over it.
                                If PI_IsQuickEdit Then Me.Show()
                                MessageBox.Show("指定されたデータは、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、修正できません。",
                                    C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                        If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                            If Me.m_HtuNew.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                                Me.m_GamenKyoka.EditValue = False
                                Me.m_GamenKyoka.RowAdd = False
                                Me.m_GamenKyoka.RowDel = False
                                Me.m_GamenKyoka.RowMov = False
                                Me.m_GamenKyoka.DbKousin = False

                                If PI_IsQuickEdit Then Me.Show()
                                MessageBox.Show("指定されたデータは、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、修正できません。",
                                    C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                        ' MAX_NO 0 means there is no upper limit. Example: MIN_NO 1000, MAX_NO
                        ' 1999 → HDATA_NO 2500 is out of range; with MAX_NO 0 → 2500 is in and 999
                        ' is out.
                        Dim WW_bOut As Boolean = False
                        If Me.m_Saiban.MAX_NO <> 0 Then
                            If Me.m_Saiban.MIN_NO > Me.m_HtuNew.HDATA_NO OrElse Me.m_HtuNew.HDATA_NO > Me.m_Saiban.MAX_NO Then
                                WW_bOut = True
                            End If
                        Else
                            If Me.m_Saiban.MIN_NO > Me.m_HtuNew.HDATA_NO Then
                                WW_bOut = True
                            End If
                        End If
                        If WW_bOut Then
                            Me.m_GamenKyoka.EditValue = False
                            Me.m_GamenKyoka.RowAdd = False
                            Me.m_GamenKyoka.RowDel = False
                            Me.m_GamenKyoka.RowMov = False
                            Me.m_GamenKyoka.DbKousin = False

                            If PI_IsQuickEdit Then Me.Show()
                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & vbCrLf &
                                "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf &
                                "　拠点間で採番範囲が重複しないように設定されています。）",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        ' 仕入先の使用区分チェック
                        If Me.m_Sirsk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            ' A supplier whose usage class is not SiyoOn locks the order against
                            ' editing, even though it loaded.
                            Me.m_GamenKyoka.EditValue = False
                            Me.m_GamenKyoka.RowAdd = False
                            Me.m_GamenKyoka.RowDel = False
                            Me.m_GamenKyoka.RowMov = False
                            Me.m_GamenKyoka.DbKousin = False

                            If PI_IsQuickEdit Then Me.Show()
                            MessageBox.Show("指定されたデータは、仕入先の使用区分が「使用する」に設定されていないため、修正できません。",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                ' In all other modes, failures clear only DbKousin, so the data stays viewable.
                ' These checks do not depend on m_Kengen.Edit.
                Case Else
                    ' 照会，物理削除
                    If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                        If FK01.gunyINP_MIN_YMD > Me.m_HtuNew.DEN_YMD Then
                            Me.m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、削除できません。",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                    If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                        If Me.m_HtuNew.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                            Me.m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、削除できません。",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                    Dim WW_bOut As Boolean = False
                    If Me.m_Saiban.MAX_NO <> 0 Then
                        If Me.m_Saiban.MIN_NO > Me.m_HtuNew.HDATA_NO OrElse Me.m_HtuNew.HDATA_NO > Me.m_Saiban.MAX_NO Then
                            WW_bOut = True
                        End If
                    Else
                        If Me.m_Saiban.MIN_NO > Me.m_HtuNew.HDATA_NO Then
                            WW_bOut = True
                        End If
                    End If
                    If WW_bOut Then
                        Me.m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & vbCrLf &
                            "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf &
                            "　拠点間で採番範囲が重複しないように設定されています。）",
                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    ' 入荷履歴がある場合は削除不可
                    If Me.m_KanrenExist.HtuNyuuka Then
                        ' This uses the receipt-history flag set by the NyuukaCnt loop above.
                        Me.m_GamenKyoka.DbKousin = False
                        MessageBox.Show("発注入荷履歴が発生しているため、このデータを削除できません。",
                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    ' 仕入先の使用区分チェック
                    If Me.m_Sirsk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        Me.m_GamenKyoka.DbKousin = False
                        If PI_IsQuickEdit Then Me.Show()
                        MessageBox.Show("指定されたデータは、仕入先の使用区分が「使用する」に設定されていないため、削除できません。",
                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
            End Select

            ' 正常終了
            ErrCheck_Edit_1 = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names this class and
            ' method. The result stays -255.
            Dim WW_traceFrame As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    WW_traceFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                    WW_traceFrame.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 受注伝票を基に発注伝票を作成済みの場合で、
    ''' さらにその発注に対して別の受注伝票から受注明細を追加してきたケースの場合の初期値セット
    ''' </summary>
    Private Function ErrCheck_JyuDoujiHtu_1(ByVal PI_SirskCd As String, ByVal PI_JDataNo As Integer, ByVal PI_JMeiSeqLst As List(Of Integer),
            ByRef PO_ErrMsg As String) As Integer
        ' Returns 15 only when the supplier, the received order or its lines are missing; any
        ' other failure keeps -255 with the callee's message.
        ErrCheck_JyuDoujiHtu_1 = -255
        Dim WW_Ret As Integer
        Dim WW_JyuHd As New CLS_D06_Jyu.gtypJyuHd
        Try
            PO_ErrMsg = ""

            ' 対象受注データNoの設定
            Me.m_Target.JDATA_NO = PI_JDataNo

            ' 採番
            WW_Ret = FK01.FK01_GetSaiban(False, "0", Me.m_KjnDate.DefaultDenYmd, Me.m_Saiban.SAIBANHOU, Me.m_Saiban.DATA_NO, Me.m_Saiban.DEN_NO, PO_ErrMsg, Me.m_Saiban.MIN_NO, Me.m_Saiban.MAX_NO)
            ' Numbering runs before anything else, based on DefaultDenYmd, and fills the m_Saiban
            ' values used below.
            If WW_Ret <> 0 Then
                Exit Try
            End If

            ' For the manual-entry numbering method the box is left blank for the user; otherwise
            ' the issued DEN_NO is shown.
            If Me.m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                Me.txtHtuNo.Text = Me.m_Saiban.DEN_NO
            Else
                Me.txtHtuNo.Text = ""
            End If
            Me.txtHtuNo.Modified = False

            ' 仕入先取得
            WW_Ret = Me.GetSirskStruct(PI_SirskCd, "", MstDef.defFindSiyoKbn.SiyoOn)
            ' Unlike the edit load, only in-use suppliers are searched here, so a new order cannot
            ' start from an inactive supplier.
            If WW_Ret <> 0 Then
                If WW_Ret = 15 Then
                    ErrCheck_JyuDoujiHtu_1 = 15
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & "この仕入先のマスタデータが削除されています。"
                End If
                Exit Try
            Else
                With Me.m_Sirsk
                    Me.txtSirskCd.Text = Trim(.CD) : Me.txtSirskCd.Modified = False
                    Me.txtSirskNm1.Text = .NM1.Trim
                    Me.txtSirskNm2.Text = .NM2.Trim
                    Me.SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                    '登録情報
                    With Me.m_Target
                        ' A new order takes its cash/credit and tax flags from the current
                        ' supplier master; an existing order keeps its stored flags.
                        .GENKAKE_FL = Me.m_Sirsk.GENKAKE_FL
                        .TAX_PROC_FL = Me.m_Sirsk.TAX_PROC_FL
                    End With

                    ' The tax-type rule is the same as in ErrCheck_Edit_1: DenUti gives Komi,
                    ' everything else gives Nuki.
                    With Me.m_FK08SirTnkArg
                        .SIRSK_CD = Me.m_Sirsk.CD
                        .TKA_SYURUI = Me.m_Sirsk.TKA_SYURUI
                        .TKA_KAKE_RATE = Me.m_Sirsk.TKA_KAKE_RATE
                        If Me.m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                            .ZeiType = FK08.FK08ZeiType.Komi
                        Else
                            .ZeiType = FK08.FK08ZeiType.Nuki
                        End If
                        .TAX_HSU_FL = Me.m_Sirsk.TAX_HSU_FL
                        .KNG_HSU_FL = Me.m_Sirsk.KNG_HSU_FL
                        .SIRHIN_TANKA_KBN = FK01.gunySIRHIN_TANKA_KBN
                    End With
                End With
            End If

            ' 受注データ読込
            WW_Ret = Me.m_clsJyu.GetOneDenpyo(Me.m_Target.JDATA_NO, WW_JyuHd, PO_ErrMsg, False)
            ' Code 15 here means the received order disappeared after it was registered and before
            ' this step.
            If WW_Ret <> 0 Then
                If WW_Ret = 15 Then
                    ErrCheck_JyuDoujiHtu_1 = 15
                    PO_ErrMsg = "受注データ登録後に同時発注処理をするまでの間に、他端末もしくは自端末で" & vbCrLf &
                        "当該受注データが削除されました。"
                End If
                Exit Try
            Else
                '受注Noを読み込みデータから設定
                Me.txtJyuNo.Text = WW_JyuHd.JYU_NO : Me.txtJyuNo.Modified = False

                ' 入力可能年月日関連
                Me.ResetKjnDate(WW_JyuHd.DEN_YMD, WW_JyuHd.NOUKI_YMD, False, False, False)
            End If

            ' 受注データから発注データへ変換
            WW_Ret = Me.MakeHtuData_From_JyuData(WW_JyuHd, Me.m_HtuNew, PO_ErrMsg, PI_JMeiSeqLst)
            ' The conversion uses only the received-order lines listed in PI_JMeiSeqLst. Code 15
            ' means some of those lines are gone. The reference dates were already reset from the
            ' received order's dates before this step, without touching rows.
            If WW_Ret <> 0 Then
                If WW_Ret = 15 Then
                    ErrCheck_JyuDoujiHtu_1 = 15
                    PO_ErrMsg = "受注データ登録後に同時発注処理をするまでの間に、他端末もしくは自端末で" & vbCrLf &
                        "対象の受注明細が削除されました。"
                End If
                Exit Try
            End If

            ' 正常終了
            ErrCheck_JyuDoujiHtu_1 = 0

        Catch ex As Exception
            Dim WW_traceFrame As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    WW_traceFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                    WW_traceFrame.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 計・仮・現のラジオの初期値決定（計上時のみTAB対象外とする場合もあり）
    ''' </summary>
    Private Sub SetRadGenkakeFl(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl)
        ' Any value other than Cash or Mae selects the credit button.
        Select Case PI_GenkakeFl
            Case FKDef.genmGenKakeFl.Cash
                Me.radGenkakeFl_Cash.Checked = True
            Case FKDef.genmGenKakeFl.Mae
                Me.radGenkakeFl_Mae.Checked = True
            Case Else
                Me.radGenkakeFl_Kake.Checked = True
        End Select
        ' TabStop is only switched off here and never switched back on, so the skip lasts until
        ' other code restores it.
        If Me.m_IsSkip_GenkakeFl Then
            Me.radGenkakeFl_Kake.TabStop = False
            Me.radGenkakeFl_Cash.TabStop = False
            Me.radGenkakeFl_Mae.TabStop = False
        End If
    End Sub

    ''' <summary>
    ''' ラベルに数値を設定する（書式設定付き）
    ''' </summary>
    ''' <param name="PI_Label">値のセッティング先（ラベル）</param>
    ''' <param name="PI_Value">数値ライクな値</param>
    Private Sub SetNumericLabelText(ByVal PI_Label As System.Windows.Forms.Label,
            ByVal PI_Value As Object)
        ' A Nothing label is ignored. A non-numeric value leaves the label empty in black.
        If PI_Label IsNot Nothing Then
            With PI_Label
                If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If

                .Text = ""
                If IsNumeric(PI_Value) Then
                    ' Only the foreign-currency total uses GAI_KIN_KETA decimals, e.g.
                    ' GAI_KIN_KETA 2 and 1234.5 → "1,234.50". Every other label is shown without
                    ' decimals, e.g. 1234 → "1,234".
                    If PI_Label.Name = Me.lblGokeiGaika.Name Then
                        '計（外貨）
                        If Me.m_Target.GAI_KIN_KETA = 0 Then
                            .Text = Format(CDec(PI_Value), "#,##0")
                        Else
                            .Text = Format(CDec(PI_Value), "#,##0." & New String("0"c, Me.m_Target.GAI_KIN_KETA))
                        End If
                    Else
                        .Text = Format(CDec(PI_Value), "#,##0")
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' 伝票日付や納期管理確定時などにおける、入力可能年月日の再設定等を行う
    ''' </summary>
    Private Sub ResetKjnDate(ByVal PI_DenYmd As String, ByVal PI_NoukiYmd As String,
            Optional ByVal PI_ResetZeirit_AllLine As Boolean = True,
            Optional ByVal PI_ResetGaiTankaAndGaiKin_AllLine As Boolean = True,
            Optional ByVal PI_ResetMeiNouki_AllLine As Boolean = False)
        ' Errors are not returned; they are gathered in WW_Msg and shown in Finally.
        Dim WW_Msg As String = ""
        Dim WW_Zeirit_Change_YMD As String = ""
        Dim WW_ZeiChange_Flg As Boolean = False
        Dim WW_AllLineNouki As String = Nothing
        Try
            ' A Nothing argument makes Trim throw, and the exception message is then shown to the
            ' user.
            PI_DenYmd = PI_DenYmd.Trim
            PI_NoukiYmd = PI_NoukiYmd.Trim

            With Me.m_KjnDate
                '(1)
                If PI_NoukiYmd <> "" Then
                    ' Tax date priority is due date, then slip date, then startup system date.
                    ' Example: due blank, slip D → TaxKjnYmd = D.
                    .TaxKjnYmd = PI_NoukiYmd
                ElseIf PI_DenYmd = "" Then
                    .TaxKjnYmd = .StartUpSysYmd
                Else
                    .TaxKjnYmd = PI_DenYmd
                End If
                '(2)
                If PI_DenYmd <> "" Then
                    ' The rate date follows the slip date and the stock date follows the due date;
                    ' each falls back to StartUpSysYmd when blank.
                    .RateKjnYmd = PI_DenYmd
                Else
                    .RateKjnYmd = .StartUpSysYmd
                End If
                '(3)
                If PI_NoukiYmd <> "" Then
                    .ZaikoKjnYmd = PI_NoukiYmd
                Else
                    .ZaikoKjnYmd = .StartUpSysYmd
                End If
            End With
            ' m_PreVal is updated even when PI_ResetZeirit_AllLine is False. So a later call with
            ' the same tax date will not rebuild rates that this call skipped. Forcing a due-date
            ' reset bypasses the comparison.
            If Me.m_PreVal.TaxKjnYmd <> Me.m_KjnDate.TaxKjnYmd OrElse PI_ResetMeiNouki_AllLine Then
                Me.m_PreVal.TaxKjnYmd = Me.m_KjnDate.TaxKjnYmd
                If PI_ResetZeirit_AllLine Then
                    ' WW_AllLineNouki stays Nothing unless row due dates are to be rewritten.
                    ' Nothing tells ResetZeirit_AllLine to keep each row's own due date.
                    If PI_ResetMeiNouki_AllLine Then
                        WW_AllLineNouki = PI_NoukiYmd
                    End If
                    WW_Zeirit_Change_YMD = Me.m_KjnDate.TaxKjnYmd
                End If
            End If
            '値が出れば実行
            If WW_Zeirit_Change_YMD <> "" Then
                ' Totals are refreshed only when the returned count is above zero.
                If Me.ResetZeirit_AllLine(WW_Zeirit_Change_YMD, WW_AllLineNouki) > 0 Then
                    WW_ZeiChange_Flg = True
                End If
            End If
            ' The exchange rate is reloaded only when the rate date changed and the currency is
            ' not JPY. The box and rows are touched only when the rate actually differs.
            If Me.m_PreVal.RateKjnYmd <> Me.m_KjnDate.RateKjnYmd Then
                Me.m_PreVal.RateKjnYmd = Me.m_KjnDate.RateKjnYmd
                If Me.m_Target.TUKA_CD <> "JPY" Then
                    Dim WW_Rate As Decimal = MDL_FK25.FK25_GetRate(Me.m_Target.TUKA_CD, Me.m_KjnDate.RateKjnYmd)
                    If Me.txtRate.Value <> WW_Rate Then
                        Me.txtRate.Value = WW_Rate : Me.txtRate.Modified = False
                        If PI_ResetGaiTankaAndGaiKin_AllLine Then
                            Me.ResetGaiTankaAndGaiKin_AllLine(WW_Rate, False)
                        End If
                    End If
                End If
            End If

            ' Totals are recalculated once, after all rows, rather than per row.
            If WW_ZeiChange_Flg Then
                Me.RefreshTotal(-1)
            End If


        Catch ex As Exception
            Dim WW_traceFrame As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            WW_Msg = ex.Message & vbCrLf & vbCrLf &
                    WW_traceFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                    WW_traceFrame.GetMethod.Name
        Finally
            If WW_Msg <> "" Then
                MessageBox.Show(WW_Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 税率マスタに基づき、全明細の税率を再設定する
    ''' </summary>
    ''' <param name="PI_TaxKjnYmd">税適用日付</param>
    ''' <returns>変更を行った行数</returns>
    Private Function ResetZeirit_AllLine(ByVal PI_TaxKjnYmd As String,
            Optional ByVal PI_NoukiYmd As String = Nothing) As Integer
        Dim WW_Msg As String = ""

        Dim WW_ChgCnt As Integer = 0
        Dim WW_Row As Integer
        Dim WW_MaxRow As Integer
        Dim WW_Chg As Boolean
        Dim WW_KesssnKin As Integer
        Dim WW_ShouhinCd As String
        Dim WW_Zeirit As Integer = 0
        Dim WW_Date As String = ""
        Dim WW_NyuukaKijitu As String = ""
        Dim WW_Nouki As String = ""

        Try
            ' Each record spans DanSuu spread rows; when row adding is allowed, the last block
            ' (the entry block) is left out. Example: RowCount 12, DanSuu 2, RowAdd True →
            ' WW_MaxRow 9, so the loop visits 0, 2, 4, 6, 8 and skips rows 10–11.
            WW_MaxRow = Me.spd1_Main.RowCount - 1
            If Me.m_GamenKyoka.RowAdd Then
                WW_MaxRow = WW_MaxRow - Me.m_SpdInfo.DanSuu
            End If
            For WW_Row = 0 To WW_MaxRow - Me.m_SpdInfo.DanSuu + 1 Step Me.m_SpdInfo.DanSuu
                With Me.m_SpdInfo
                    ' Fld(n).Dan is the row offset inside the block and Fld(n).Retu is the column.
                    Dim WW_EditEnabled As Boolean = SpdComm.GetCellValue_Boolean(Me.spd1_Main, WW_Row + .Fld(0).Dan, .Fld(0).Retu)
                    WW_KesssnKin = SpdComm.GetCellValue_Integer(Me.spd1_Main, WW_Row + .Fld(43).Dan, .Fld(43).Retu)   '結合伝票区分
                    WW_ShouhinCd = SpdComm.GetCellValue_String(Me.spd1_Main, WW_Row + .Fld(3).Dan, .Fld(3).Retu)

                    WW_Date = SpdComm.GetCellValue_String(Me.spd1_Main, WW_Row + .Fld(31).Dan, .Fld(31).Retu)   '発注日付
                    WW_Nouki = ""
                    ' The row due date comes from Fld(6) unless PI_NoukiYmd is given. If it is
                    ' still blank, PI_TaxKjnYmd is used as the rate date for FK14_GetZeirit.
                    WW_Nouki = SpdComm.GetCellValue_Date(Me.spd1_Main, WW_Row + .Fld(6).Dan, .Fld(6).Retu)   '入荷予定日
                    If Not IsNothing(PI_NoukiYmd) Then
                        WW_Nouki = Trim(PI_NoukiYmd)
                    End If
                    If WW_Nouki <> "" Then
                        WW_NyuukaKijitu = WW_Nouki
                    Else
                        WW_NyuukaKijitu = PI_TaxKjnYmd
                    End If
                    WW_Zeirit = MDL_FK14.FK14_GetZeirit(Me.m_KazeiAll, WW_Date, WW_NyuukaKijitu)

                    If Not IsNothing(PI_NoukiYmd) Then
                        ' The due date is written back only when an override was passed, Fld(43)
                        ' is 0, the product code is non-blank and the cell is editable.
                        If WW_KesssnKin = 0 AndAlso WW_ShouhinCd <> "" Then
                            If SpdComm.GetCellState_Editable(Me.spd1_Main, WW_Row + .Fld(6).Dan, .Fld(6).Retu) Then
                                SpdComm.SetCellValue_Date(Me.spd1_Main, WW_Row + .Fld(6).Dan, .Fld(6).Retu, WW_Nouki, False)   '入荷予定日
                            End If
                        End If
                    End If

                    '税率（伝票明細）
                    SpdComm.SetCellValue_Integer(Me.spd1_Main, WW_Row + .Fld(32).Dan, .Fld(32).Retu, WW_Zeirit, WW_Chg)
                    ' When SetCellValue_Integer reports a change through WW_Chg, the row amounts
                    ' are recalculated through SpdInput_On_Kin.
                    If WW_Chg Then
                        Me.SpdInput_On_Kin(WW_Row, False)
                    End If

                    ' Only changed rows whose Fld(0) value is False are counted. Other changed
                    ' rows are recalculated but not counted, so the caller's RefreshTotal depends
                    ' on this count.
                    If WW_EditEnabled = False Then
                        If WW_Chg Then
                            WW_ChgCnt += 1
                        End If
                    End If
                End With
            Next

            ' The jump skips the Catch. After an exception, Finally shows the message and control
            ' still reaches EndSub, returning the count reached so far.
            GoTo EndSub

        Catch ex As Exception
            Dim WW_traceFrame As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            WW_Msg = ex.Message & vbCrLf & vbCrLf &
                    WW_traceFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                    WW_traceFrame.GetMethod.Name
        Finally
            If WW_Msg <> "" Then
                MessageBox.Show(WW_Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
EndSub:
        Return WW_ChgCnt
    End Function

#End Region

End Class
