' Loads one stored slip by m_Target.DATA_NO into m_NskOld, copies it to m_NskNew, and fills the
' header controls and the warehouse holders m_NyuSouko and m_SyuSouko according to DENKU_CD.
' ErrCheck_Edit_1 drives the flow: after loading it calls ResetKjnDate to set the cost and stock
' reference dates, then SetGenTnkToBdList to fill per-line cost fields, then runs date and
' numbering range checks. Those range checks never fail the load; instead they clear permission
' flags in m_GamenKyoka, so the slip is still shown but later editing or saving is blocked.
' ResetKjnDate hands off to ResetGentanka_AllLine only when the cost date has moved and the caller
' allows it, and that routine rewrites unit costs directly in the grid. ClearBdList_ForCopyAdd
' strips line identity and lot counters so lines can be registered again as a copy.
Option Strict Off
Option Explicit On

Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region " 定数, 変数(メンバ) "

#End Region

#Region "明細内容エラーチェック"
    ''' <summary>
    ''' Returns 0 on success or -255 on failure; on failure PO_FocusCtl names the control to focus
    ''' and PO_ErrMsg gives the reason. With PI_IsQuickEdit True the typed number is not required,
    ''' the loaded DEN_NO is written into txtDenNo, and the not-found text is worded for a slip that
    ''' has vanished.
    ''' </summary>
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control,
                           ByRef PO_ErrMsg As String,
                           Optional ByVal PI_IsQuickEdit As Boolean = False) As Integer

        ' The return stays at -255 until every step has run, and only the last step sets it to 0,
        ' so each early Return and any caught exception reports failure.
        Dim WW_rtn As Integer = -255
        Dim WW_Ret As Integer
        Dim WW_Bool As Boolean

        Try
            ' Both outputs are reset first so a caller never sees a focus control or message left
            ' over from an earlier call.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            Call FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            ' The typed number is required only in normal entry; in quick edit the slip comes
            ' straight from m_Target.
            If Not PI_IsQuickEdit AndAlso
               txtDenNo.Text = "" Then
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Return WW_rtn
            End If

            ' The lookup key is m_Target.DATA_NO in both modes. Any non-zero result aborts with
            ' focus on txtDenNo; the message from GetOneDenpyo is kept except for result 15, whose
            ' text is replaced with a not-found message worded for the mode.
            WW_Ret = _voucherManager.GetOneDenpyo(m_Target.DATA_NO, m_NskOld, PO_ErrMsg, False)
            If WW_Ret <> 0 Then
                PO_FocusCtl = txtDenNo
                If WW_Ret = 15 Then '存在しない
                    If PI_IsQuickEdit Then
                        PO_ErrMsg = "指定された入出庫伝票は既に削除されています。" & vbCrLf &
                                    "（入出庫データヘッダ　データNo[" & m_Target.DATA_NO & "]）"
                    Else
                        PO_ErrMsg = "入力された伝票Noは存在しません。"
                    End If
                End If
                Return WW_rtn
            End If

            'Old情報の設定
            If PI_IsQuickEdit Then
                ' In quick edit the box was never typed, so it is filled from the loaded slip and
                ' Modified is cleared so the value reads as unchanged.
                txtDenNo.Text = m_NskOld.DEN_NO
                txtDenNo.Modified = False
            End If

            m_NskNew = m_NskOld.Clone

            '倉庫
            Select Case m_NskNew.DENKU_CD
                ' DENKU_CD decides which warehouse holders are filled from the header. Code 711
                ' fills only the incoming one, 712 and 713 only the outgoing one, 710 both, and
                ' 714 neither; Initialize clears any holder the slip does not use so no value from
                ' a previously shown slip stays behind. Any other code stops the load as a system
                ' error.
                Case "711"
                    m_NyuSouko.SOUKO_CD = m_NskNew.NYUSOUKO_CD
                    m_NyuSouko.SOUKO_RM = m_NskNew.NYUSOUKO_RM
                    m_NyuSouko.JIGYOU_CD = m_NskNew.NYUSOUKO_JIGYOU_CD
                    m_NyuSouko.MAIL = m_NskNew.NYUSOUKO_MAIL

                    m_SyuSouko.Initialize()


                Case "712", "713"
                    m_NyuSouko.Initialize()

                    m_SyuSouko.SOUKO_CD = m_NskNew.SYUSOUKO_CD
                    m_SyuSouko.SOUKO_RM = m_NskNew.SYUSOUKO_RM
                    m_SyuSouko.JIGYOU_CD = m_NskNew.SYUSOUKO_JIGYOU_CD
                    m_SyuSouko.MAIL = m_NskNew.SYUSOUKO_MAIL

                Case "710"
                    m_NyuSouko.SOUKO_CD = m_NskNew.NYUSOUKO_CD
                    m_NyuSouko.SOUKO_RM = m_NskNew.NYUSOUKO_RM
                    m_NyuSouko.JIGYOU_CD = m_NskNew.NYUSOUKO_JIGYOU_CD
                    m_NyuSouko.MAIL = m_NskNew.NYUSOUKO_MAIL

                    m_SyuSouko.SOUKO_CD = m_NskNew.SYUSOUKO_CD
                    m_SyuSouko.SOUKO_RM = m_NskNew.SYUSOUKO_RM
                    m_SyuSouko.JIGYOU_CD = m_NskNew.SYUSOUKO_JIGYOU_CD
                    m_SyuSouko.MAIL = m_NskNew.SYUSOUKO_MAIL

                Case "714"
                    m_NyuSouko.Initialize()
                    m_SyuSouko.Initialize()

                Case Else
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "システムエラーです。" & vbCrLf &
                                "入出庫データヘッダの伝区が不正です。" & vbCrLf &
                                "(入出庫データヘッダ　データNo[" & m_NskNew.DATA_NO & "]　伝区コード[" & m_NskNew.DENKU_CD & "])"
                    Return WW_rtn
            End Select

            With m_NskNew
                ' The combo index is derived from DENKU_CD and the visible warehouse fields follow
                ' it; Modified is cleared on both code boxes so the values count as loaded, not
                ' typed.
                cboSyoriKbn.SelectedIndex = GetSyoriKbnIdx(.DENKU_CD)
                Call ChangeSoukoVisible(.DENKU_CD)
                txtNyuSoukoCd.Text = .NYUSOUKO_CD
                txtNyuSoukoCd.Modified = False
                lblNyuSoukoRm.Text = .NYUSOUKO_RM
                txtSyuSoukoCd.Text = .SYUSOUKO_CD
                txtSyuSoukoCd.Modified = False
                lblSyuSoukoRm.Text = .SYUSOUKO_RM

            End With

            ' False keeps ResetKjnDate from rewriting grid unit costs during the load, but it
            ' still records the dates in m_KjnDate and m_PreVal, so a later call with True
            ' rewrites lines only if the cost date then differs from this one.
            Call ResetKjnDate(m_NskNew.DEN_YMD, m_NskNew.OUT_YMD, m_NskNew.IN_YMD, False)

            ' Per-line cost fields are filled after the reference dates are set; on failure the
            ' message from SetGenTnkToBdList is kept.
            WW_Ret = SetGenTnkToBdList(PO_ErrMsg)
            If WW_Ret <> 0 Then
                PO_FocusCtl = txtDenNo
                Return WW_rtn
            End If


            'Log出力
            Call FK01.FK01_WriteOpeLog("表示", "入出庫No: " & txtDenNo.Text & ", 処理区分: " & cboSyoriKbn.Text & ", 伝票日付: " & m_NskNew.DEN_YMD)

            ' Edit modes lock the whole screen when a check fails, while every other mode only
            ' blocks the database update, with messages that speak of deletion. None of these
            ' failures changes the return value, so the slip is still displayed.
            Select Case m_Mode
                Case MyMode.EditSelectVoucher, MyMode.EditEntry
                    ' Without edit permission none of these checks run in the edit modes.
                    If m_Kengen.Edit Then
                        '[共通のチェック] --------------------------------------------------------------------------------
                        '入力可能年月日範囲チェック(下限)
                        If Trim(gunyINP_MIN_YMD) <> "" Then
                            ' The bounds are compared with the slip dates as strings, which orders
                            ' correctly only while all values share one fixed-width year-month-day
                            ' form. A blank out date or in date is ignored, and a blank bound
                            ' disables its whole check.
                            If (m_NskNew.DEN_YMD < gunyINP_MIN_YMD) OrElse
                               (m_NskNew.OUT_YMD.Trim <> "" AndAlso m_NskNew.OUT_YMD < gunyINP_MIN_YMD) OrElse
                               (m_NskNew.IN_YMD.Trim <> "" AndAlso m_NskNew.IN_YMD < gunyINP_MIN_YMD) Then

                                ' All edit and row operations are switched off together so the
                                ' screen becomes view-only.
                                With m_GamenKyoka
                                    .EditValue = False
                                    .RowAdd = False
                                    .RowDel = False
                                    .RowMov = False
                                    .DbKousin = False
                                End With

                                ' In quick edit the form is shown before the message so the slip
                                ' is on screen behind it.
                                If PI_IsQuickEdit Then
                                    Me.Show()
                                End If
                                MessageBox.Show("指定されたデータは、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If

                        '入力可能年月日範囲チェック(上限)
                        If Trim(gunyINP_MAX_YMD) <> "" Then
                            ' Mirrors the lower-bound check: a slip, out or in date above the
                            ' upper bound fails, and blank out or in dates are skipped.
                            If (gunyINP_MAX_YMD < m_NskNew.DEN_YMD) OrElse
                               (m_NskNew.OUT_YMD.Trim <> "" AndAlso gunyINP_MAX_YMD < m_NskNew.OUT_YMD) OrElse
                               (m_NskNew.IN_YMD.Trim <> "" AndAlso gunyINP_MAX_YMD < m_NskNew.IN_YMD) Then

                                With m_GamenKyoka
                                    .EditValue = False
                                    .RowAdd = False
                                    .RowDel = False
                                    .RowMov = False
                                    .DbKousin = False
                                End With

                                If PI_IsQuickEdit Then
                                    Me.Show()
                                End If
                                MessageBox.Show("指定されたデータは、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If

                        '採番管理マスタの番号範囲チェック
                        WW_Bool = False
                        ' MAX_NO of 0 means there is no upper limit, so only MIN_NO applies. For
                        ' example, MIN_NO 1000 with MAX_NO 1999 rejects DATA_NO 2000, while MIN_NO
                        ' 1000 with MAX_NO 0 accepts it.
                        If m_Saiban.MAX_NO <> 0 Then
                            If m_Saiban.MIN_NO > m_NskNew.DATA_NO OrElse
                               m_NskNew.DATA_NO > m_Saiban.MAX_NO Then
                                WW_Bool = True

                            End If
                        Else
                            If m_Saiban.MIN_NO > m_NskNew.DATA_NO Then
                                WW_Bool = True

                            End If
                        End If
                        If WW_Bool Then
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With

                            If PI_IsQuickEdit Then
                                Me.Show()
                            End If
                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & vbCrLf &
                                            "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf &
                                            "　拠点間で採番範囲が重複しないように設定されています。）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        '[共通のチェック　End] ---------------------------------------------------------------------------

                    End If

                ' Runs the same three checks whatever m_Kengen holds, but on failure only DbKousin
                ' is cleared and the view settings are left as they are.
                Case Else
                    '[共通のチェック] --------------------------------------------------------------------------------
                    '入力可能年月日範囲チェック(下限)
                    If Trim(gunyINP_MIN_YMD) <> "" Then
                        If (m_NskNew.DEN_YMD < gunyINP_MIN_YMD) OrElse
                           (m_NskNew.OUT_YMD.Trim <> "" AndAlso m_NskNew.OUT_YMD < gunyINP_MIN_YMD) OrElse
                           (m_NskNew.IN_YMD.Trim <> "" AndAlso m_NskNew.IN_YMD < gunyINP_MIN_YMD) Then

                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                    '入力可能年月日範囲チェック(上限)
                    If Trim(gunyINP_MAX_YMD) <> "" Then
                        If (gunyINP_MAX_YMD < m_NskNew.DEN_YMD) OrElse
                           (m_NskNew.OUT_YMD.Trim <> "" AndAlso gunyINP_MAX_YMD < m_NskNew.OUT_YMD) OrElse
                           (m_NskNew.IN_YMD.Trim <> "" AndAlso gunyINP_MAX_YMD < m_NskNew.IN_YMD) Then

                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                    '採番管理マスタの番号範囲チェック
                    WW_Bool = False
                    If m_Saiban.MAX_NO <> 0 Then
                        If m_Saiban.MIN_NO > m_NskNew.DATA_NO OrElse
                           m_NskNew.DATA_NO > m_Saiban.MAX_NO Then
                            WW_Bool = True

                        End If
                    Else
                        If m_Saiban.MIN_NO > m_NskNew.DATA_NO Then
                            WW_Bool = True

                        End If
                    End If
                    If WW_Bool Then
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & vbCrLf &
                                        "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf &
                                        "　拠点間で採番範囲が重複しないように設定されています。）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    '[共通のチェック　End] ---------------------------------------------------------------------------


                    If m_NskNew.DENKU_CD = "711" Then
                        ' For an incoming slip (711), any line whose LotUriCnt, LotNskCnt and
                        ' LotPrdCnt sum to non-zero blocks the update. For example, counts 0, 2
                        ' and 0 sum to 2 and block it. The loop stops at the first such line so
                        ' the message appears once.
                        For WW_Idx As Integer = 0 To m_NskNew.Bd.Count - 1
                            If m_NskNew.Bd(WW_Idx).LotUriCnt + m_NskNew.Bd(WW_Idx).LotNskCnt + m_NskNew.Bd(WW_Idx).LotPrdCnt = 0 Then
                                'OK
                            Else
                                m_GamenKyoka.DbKousin = False

                                MessageBox.Show("出庫済みのロット商品の明細が含まれているため、この入庫伝票を削除することはできません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit For
                            End If
                        Next
                    End If

            End Select

            ' Reached only when every step above has run; range failures above still leave the
            ' return at 0.
            WW_rtn = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message ends with this class and
            ' function name.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try

        Return WW_rtn
    End Function
#End Region

#Region "ローカルメソッド"
    '------------------------------------------------------------------------------------------
    '画面に数字をセットします。
    '------------------------------------------------------------------------------------------
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, PI_Value As Object)
        ' A missing label is ignored. A negative number is drawn red and anything else black, so a
        ' non-numeric value leaves the label empty but still resets its colour. For example, -1234
        ' shows as -1,234 in red.
        If PI_Label Is Nothing Then Exit Sub

        With PI_Label
            If IsNumeric(PI_Value) AndAlso CType(PI_Value, Decimal) < 0 Then
                .ForeColor = Drawing.Color.Red
            Else
                .ForeColor = Drawing.Color.Black
            End If

            .Text = ""
            If IsNumeric(PI_Value) Then
                ' Every label name currently takes the same comma-grouped whole-number format.
                Select Case PI_Label.Name
                    Case Else
                        .Text = Format(CType(PI_Value, Decimal), "#,##0")
                End Select
            End If

        End With
    End Sub
    '------------------------------------------------------------------------------------------
    '計上日をヘッダー入力項目にセット
    '------------------------------------------------------------------------------------------
    Private Sub ResetKjnDate(ByVal PI_DenYmd As String,
                             ByVal PI_OutYmd As String,
                             ByVal PI_InYmd As String,
                             Optional ByVal PI_ResetGentnk_AllLine As Boolean = True)
        ' Sets GenkaKjnYmd from the slip date, and sets ZaikoKjnYmd from the in date when the
        ' combo index is 1 or from the out date otherwise. Whenever the chosen date is blank it
        ' falls back to StartUpSysYmd. Exceptions are shown in a message box here rather than
        ' returned to the caller.
        Dim WW_ERR_SW As String = ""

        Dim WW_GenkaKjnYmd As String = ""
        Dim WW_Calc_Err As Boolean = False

        Try
            ' The three inputs must not be Nothing; Trim would throw and the error would end up in
            ' the message box.
            PI_DenYmd = PI_DenYmd.Trim
            PI_OutYmd = PI_OutYmd.Trim
            PI_InYmd = PI_InYmd.Trim

            With m_KjnDate

                '原価計算
                If PI_DenYmd <> "" Then
                    .GenkaKjnYmd = PI_DenYmd
                Else
                    .GenkaKjnYmd = .StartUpSysYmd
                End If

                Select Case cboSyoriKbn.SelectedIndex
                    Case 1
                        If PI_InYmd <> "" Then
                            .ZaikoKjnYmd = PI_InYmd
                        Else
                            .ZaikoKjnYmd = .StartUpSysYmd
                        End If
                    Case Else
                        If PI_OutYmd <> "" Then
                            .ZaikoKjnYmd = PI_OutYmd
                        Else
                            .ZaikoKjnYmd = .StartUpSysYmd
                        End If
                End Select


                ' m_PreVal remembers the last cost date seen, so grid costs are recomputed only
                ' when the date moves and only when the caller asked for it. A call with False
                ' still records the new date, so a following call with True and the same date does
                ' nothing.
                If m_PreVal.GenkaKjnYmd <> m_KjnDate.GenkaKjnYmd Then
                    m_PreVal.GenkaKjnYmd = m_KjnDate.GenkaKjnYmd

                    If PI_ResetGentnk_AllLine Then WW_GenkaKjnYmd = m_KjnDate.GenkaKjnYmd
                End If
                ' ResetGentanka_AllLine returns how many changed lines had a False flag in field
                ' 0; any such line makes the totals refresh.
                If WW_GenkaKjnYmd <> "" AndAlso
                   ResetGentanka_AllLine(WW_GenkaKjnYmd) > 0 Then

                    WW_Calc_Err = True

                End If

                ' The stock date is tracked the same way, but nothing else here reacts when it
                ' changes.
                If m_PreVal.ZaikoKjnYmd <> m_KjnDate.ZaikoKjnYmd Then
                    m_PreVal.ZaikoKjnYmd = m_KjnDate.ZaikoKjnYmd
                End If
                If WW_Calc_Err Then RefreshTotal(-1)

            End With
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                WW_ERR_SW = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            If WW_ERR_SW <> "" Then
                MessageBox.Show(WW_ERR_SW, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '------------------------------------------------------------------------------------------
    '全明細行の原価単価を再設定
    '------------------------------------------------------------------------------------------
    Private Function ResetGentanka_AllLine(ByVal PI_GenkaKjnYmd As String) As Integer
        ' Walks the grid one record at a time. For lines whose cost method is LastSir,
        ' SoukoMovingAvg or MonthAvg, it copies the cost from field 34 into the unit cost in field
        ' 17, taking the sign from TANKA_FUGO of the line's DENKU_CD. Returns the count of changed
        ' lines whose field-0 flag was False; after an exception, the error is shown and the count
        ' reached so far is returned.
        Dim WW_ValChanged As Boolean
        Dim WW_ERR_SW As String = ""

        Dim WW_SoukoCd As String
        Dim WW_ErrCnt As Integer = 0

        Dim WW_IntVal As Integer
        Dim WW_SprtRowMax As Integer
        Dim WW_G_TanSumiFl As Boolean
        Dim WW_G_TanTar As String
        Dim WW_DenkuCd As String
        Dim WW_DenkuCdIdx As Integer
        Dim WW_Str As String
        Dim WW_G_HouCD As FKDef.genmGenkaHou
        Dim WW_GenkaTnk As Decimal
        Dim WW_HGenkaTnk As Decimal
        Dim WW_ZaikoJuryoTnk As Decimal

        WW_GenkaTnk = 0
        WW_G_TanTar = "P"

        Try

            If cboSyoriKbn.SelectedIndex = 1 Then
                WW_SoukoCd = Trim(txtNyuSoukoCd.Text)
            Else
                WW_SoukoCd = Trim(txtSyuSoukoCd.Text)
            End If

            WW_SprtRowMax = spd1_Main.RowCount - 1

            If m_GamenKyoka.RowAdd Then WW_SprtRowMax -= m_SpdInfo.DanSuu '行追加を許容する場合、最終行は行追加行なのですっ飛ばし（行追加を許容しているにも関わらず、
            'ロジックの都合上、使用しないため）

            With m_SpdInfo
                ' Each record spans DanSuu rows; Fld(n).Dan is the row within the record and
                ' Fld(n).Retu the column. For example, with 7 rows, DanSuu 2 and row adding
                ' allowed, WW_SprtRowMax becomes 4 and the bound becomes 3, so records start at
                ' rows 0 and 2.
                For WW_IntVal = 0 To (WW_SprtRowMax - (.DanSuu - 1)) Step .DanSuu
                    WW_ValChanged = False
                    WW_G_TanSumiFl = SpdComm.GetCellValue_Boolean(spd1_Main, WW_IntVal + .Fld(0).Dan, .Fld(0).Retu)
                    WW_DenkuCd = SpdComm.GetCellValue_String(spd1_Main, WW_IntVal + .Fld(23).Dan, .Fld(23).Retu)
                    WW_DenkuCdIdx = FK07.FK07_GetDenkuIdx(m_Denku, WW_DenkuCd)
                    WW_Str = SpdComm.GetCellValue_String(spd1_Main, WW_IntVal + .Fld(2).Dan, .Fld(2).Retu)
                    WW_G_TanTar = SpdComm.GetCellValue_String(spd1_Main, WW_IntVal + .Fld(10).Dan, .Fld(10).Retu)
                    WW_G_HouCD = SpdComm.GetCellValue_Integer(spd1_Main, WW_IntVal + .Fld(31).Dan, .Fld(31).Retu)
                    WW_HGenkaTnk = SpdComm.GetCellValue_Decimal(spd1_Main, WW_IntVal + .Fld(33).Dan, .Fld(33).Retu)
                    WW_ZaikoJuryoTnk = SpdComm.GetCellValue_Decimal(spd1_Main, WW_IntVal + .Fld(34).Dan, .Fld(34).Retu)

                    ' WW_G_HouCD <> Nothing compares with the enum's zero value, so a line with
                    ' method 0, a blank field 2 or an empty date is left untouched.
                    If PI_GenkaKjnYmd <> "" _
                        AndAlso WW_Str <> "" _
                        AndAlso WW_G_HouCD <> Nothing Then

                        ' Other methods keep the line's current cost, and Continue For also skips
                        ' the handler call and the counting below.
                        Select Case WW_G_HouCD
                            Case FKDef.genmGenkaHou.LastSir, FKDef.genmGenkaHou.SoukoMovingAvg, FKDef.genmGenkaHou.MonthAvg
                                WW_GenkaTnk = SpdComm.GetCellValue_Decimal(spd1_Main, WW_IntVal + .Fld(34).Dan, .Fld(34).Retu)
                            Case Else
                                '基本的に何もしない（この行の単価はそのまま）
                                Continue For
                        End Select

                        Select Case WW_DenkuCd
                            Case "711", "712", "710", "713"
                                '入庫 => 入庫先倉庫コード site_nyu 
                                '出庫 => 出庫元倉庫コード site_syu
                                '移動 => 移動元
                                SpdComm.SetCellValue_String(spd1_Main, WW_IntVal + .Fld(10).Dan, .Fld(10).Retu, WW_G_TanTar, False)

                                ' Only the size of the source cost is kept, and the sign comes
                                ' from TANKA_FUGO. For example, a source of -150 becomes 150 when
                                ' TANKA_FUGO is 1 and -150 when it is -1.
                                WW_GenkaTnk = Math.Abs(WW_GenkaTnk) * m_Denku(WW_DenkuCdIdx).TANKA_FUGO
                                SpdComm.SetCellValue_Decimal(spd1_Main, WW_IntVal + .Fld(17).Dan, .Fld(17).Retu, WW_GenkaTnk, WW_ValChanged)
                            Case Else
                                '他は何もしない
                        End Select
                    End If

                    ' SpdInput_On_Tanka is run only for records whose cost cell changed.
                    If WW_ValChanged Then Call SpdInput_On_Tanka(WW_IntVal, False)

                    ' Only a changed line whose field-0 flag is False adds to the returned count.
                    If WW_G_TanSumiFl = False Then
                        If WW_ValChanged Then
                            WW_ErrCnt += 1
                        End If
                    End If
                Next

            End With

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                WW_ERR_SW = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally

            If WW_ERR_SW <> "" Then
                MessageBox.Show(WW_ERR_SW, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return WW_ErrCnt

    End Function
    '------------------------------------------------------------------------------------------
    'ヘッダー項目から行項目への計上日、原価方法、原価単価区分、警告区分表示の一括セット
    '------------------------------------------------------------------------------------------
    Private Function SetGenTnkToBdList(ByRef PO_ErrMsg As String) As Integer

        ' GenTnk_Standard is set from Hin_HGEN_TNK_NUKI. GenTnk_Zaiko is set from
        ' Hin_ZAIKO_JUR_TNK_NUKI when G_TANKA_FL is "K" and from Hin_ZAIKO_TNK_NUKI otherwise.
        ' Returns 0, including for an empty list, or -255 with PO_ErrMsg set when an exception
        ' occurs.
        SetGenTnkToBdList = -255
        Dim BdWk As StockMovementSlips.MovementLine = Nothing
        Try
            PO_ErrMsg = ""

            Dim WW_SoukoCd As String
            If cboSyoriKbn.SelectedIndex = 1 Then
                WW_SoukoCd = Trim(txtNyuSoukoCd.Text)
            Else
                WW_SoukoCd = Trim(txtSyuSoukoCd.Text)
            End If

            For i As Integer = 0 To m_NskNew.Bd.Count - 1
                BdWk = m_NskNew.Bd(i)

                BdWk.GenTnk_Standard = BdWk.Hin_HGEN_TNK_NUKI
                If BdWk.G_TANKA_FL = "K" Then
                    BdWk.GenTnk_Zaiko = BdWk.Hin_ZAIKO_JUR_TNK_NUKI
                Else
                    BdWk.GenTnk_Zaiko = BdWk.Hin_ZAIKO_TNK_NUKI
                End If


                ' Writing BdWk back to the same index keeps the update whether MovementLine is a
                ' structure or a class.
                m_NskNew.Bd(i) = BdWk
            Next
            SetGenTnkToBdList = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try

    End Function
    '------------------------------------------------------------------------------------------
    '引き写し登録時にクリアを行うフィールドのクリア
    '------------------------------------------------------------------------------------------
    Private Function ClearBdList_ForCopyAdd(ByRef PO_ErrMsg As String) As Integer
        ' Clears each line's sequence, lot number, lot counters, entry and change dates and
        ' INPMAN, and sets CNTER to -1, so copied lines carry no identity or lot usage from the
        ' source slip. With the lot counters at zero, these lines also pass the 711 lot check in
        ' ErrCheck_Edit_1. Returns 0, including for an empty list, or -255 with PO_ErrMsg set on
        ' an exception.
        ClearBdList_ForCopyAdd = -255
        Dim BdWk As StockMovementSlips.MovementLine = Nothing
        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To m_NskNew.Bd.Count - 1
                BdWk = m_NskNew.Bd(i)

                BdWk.MEI_SEQ = 0
                BdWk.LOT_RENBAN = 0
                BdWk.LOT_NO = ""
                BdWk.TRK_YMD = ""
                BdWk.MNT_YMD = ""
                BdWk.CHG_YMD = ""
                BdWk.INPMAN = ""
                BdWk.CNTER = -1
                BdWk.LotUriCnt = 0
                BdWk.LotNskCnt = 0
                BdWk.LotPrdCnt = 0

                m_NskNew.Bd(i) = BdWk
            Next
            ClearBdList_ForCopyAdd = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try

    End Function
#End Region

End Class
