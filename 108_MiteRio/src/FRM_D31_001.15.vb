' Moves the form into copy-add mode or into edit/delete display mode, then fills the header,
' detail grid and footer from the header structure m_SirNew. SubModeCopyAdd_2 clones m_SirOld into
' m_SirNew and clears its identity and status fields. It then takes a new slip number and
' reapplies the supplier, currency, rate, cash flag and tax settings held in g_CopySetting.
' SubModeQuickEdit_2 stores the requested data number in m_Target, calls ErrCheck_Edit_1 and then
' displays m_SirNew. Both share one display sequence: SetHd_FromStruct, the initial denku index,
' SetSpdFromList, SetFooterPropaties, totals, and the tax-line overwrite through
' Uwagaki_TotalByZeirit. Failures come back as non-zero return codes with text in a ByRef message
' string, and each Finally block re-enables the form, falls back to InitErr on failure and reports
' the message.
Option Explicit On

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win
Imports GrapeCity.Win.ElementsEx
Imports FarPoint.Win.Spread

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region " コントロールイベント "

    'コピー新規モードへ移行
    Private Sub SubModeCopyAdd_2()

        Dim PL_ErrCtl As Control = Nothing
        Dim PL_HidukeErr_Msg As String = ""
        Dim PL_DenNo_Disp As String = ""
        Dim PnRet As Integer

        ' PL_HeadCopy is only passed to PullOutTaxInfoFromBdList_ForCopyAdd; this method never
        ' reads it.
        Dim PL_HeadCopy As Boolean = False  'ヘッダーコピーフラグ
        ' Set to True only as the last step of the Try block, so every early Exit Try, Exit Sub or
        ' exception counts as failure when Finally checks it.
        Dim Pl_Succeeded As Boolean = False 'コピー新規モードへの移行が成功したかどうか

        Try
            '次の伝票を表示
            '----------------------
            Me.Enabled = False
            ''一旦ハジメニ戻ろう用に、ミニ版のHensuuClear処理
            HensuuClear_On_DataInput()

            '新しい伝票番号採番
            With m_Saiban
                ' The number is requested with the old slip date m_SirOld.DEN_YMD, and the results
                ' are read back from the m_Saiban fields; any non-zero return abandons the copy.
                PnRet = FK01.FK01_GetSaiban(False, "1", m_SirOld.DEN_YMD,
                .SAIBANHOU, .DATA_NO, .DEN_NO, PL_HidukeErr_Msg,
                .MIN_NO, .MAX_NO)
            End With
            If PnRet <> 0 Then
                Exit Try
            End If
            ' For every numbering method except Nyuryoku, the assigned DEN_NO is shown; with
            ' Nyuryoku, PL_DenNo_Disp stays empty and the number box is cleared.
            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                PL_DenNo_Disp = CType(m_Saiban.DEN_NO, String)
            End If

            With g_CopySetting
                '伝票情報
                txtDenNo.Text = PL_DenNo_Disp
                ' Resetting Modified after each programmatic set keeps these values from being
                ' treated as user edits.
                txtDenNo.Modified = False
                txtHtuNo.Text = ""
                txtHtuNo.Modified = False
                txtJyuNo.Text = ""
                txtJyuNo.Modified = False

                'ヘッダー情報
                txtSirskCd.Text = .New_SIRSK_CD.Trim
                txtSirskCd.Modified = False

                txtSirskNm1.Text = .New_SIRSK_NM1.Trim
                txtSirskNm2.Text = .New_SIRSK_NM2.Trim

                SetSelectedIndex_CboTaxProcFl(.New_TAX_PROC_FL)
                '↑先に内税フラグを入れるのは、仕入先検索用。
                '  仕入先は課税区分を考えて検索する。

                With m_Target
                    ' The new cash and tax flags go into m_Target before the supplier lookup and
                    ' the mode change, both of which run after this; HDATA_NO = 0 also hides the
                    ' grid column at the later Columns(p.Retu) step.
                    .HDATA_NO = 0
                    .GENKAKE_FL = g_CopySetting.New_GENKAKE_FL
                    .TAX_PROC_FL = g_CopySetting.New_TAX_PROC_FL
                End With

                PnRet = GetSirskStruct(g_CopySetting.New_SIRSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn)
                ' Only return code 15 gets its own message here; any other non-zero code leaves
                ' through Exit Try with the message as it already was.
                If PnRet <> 0 Then
                    If PnRet = 15 Then
                        PL_HidukeErr_Msg = "新伝票に指定された仕入先コードは、他端末もしくは自端末で" & vbNewLine &
                                            "割り込み削除されたか、もしくは使用区分をOFFにされました。"
                    End If
                    Exit Try
                End If
                With m_FK08SirTnkArg
                    .SIRSK_CD = m_Sirsk.CD
                    .TKA_SYURUI = m_Sirsk.TKA_SYURUI
                    .TKA_KAKE_RATE = m_Sirsk.TKA_KAKE_RATE
                    ' DenUti tax handling selects the Komi tax type for unit-price lookups; every
                    ' other tax flag selects Nuki.
                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                        .ZeiType = FK08.FK08ZeiType.Komi
                    Else
                        .ZeiType = FK08.FK08ZeiType.Nuki
                    End If
                    .TAX_HSU_FL = m_Sirsk.TAX_HSU_FL
                    .KNG_HSU_FL = m_Sirsk.KNG_HSU_FL
                    .SIRHIN_TANKA_KBN = FK01.gunySIRHIN_TANKA_KBN
                End With

                '画面のモードをコピー新規１に(いろんな項目の使用可否を制御するためにも・・)
                SubChangeMode(MyMode.Add_1)

                'このPL_SirNew以外に直接項目をいじるのは、禁止。
                m_SirNew = CType(m_SirOld.Clone, CLS_D31_Sir.gtypSirHd)

                ' Clears the identity, linkage and status fields of the clone so that it is saved
                ' as a new slip; the counters of -1 force the related records to be rebuilt, while
                ' the supplier counter is taken from the freshly loaded m_Sirsk.
                With m_SirNew
                    .DATA_NO = 0
                    .DEN_NO = 0
                    .JDATA_NO = 0
                    .JYU_NO = ""
                    .HDATA_NO = 0
                    .HTU_NO = ""
                    .HAIFU_SUMI_FL = 0
                    .CHECK_FL = 0 '作成時はOFF
                    .DEN_FL = 0
                    .TENSO_FL = FKDef.genmTensoFl.Mi
                    .SIH_FL = 0
                    .IMPORT_FL = 0
                    .TRK_YMD = ""
                    .MNT_YMD = ""
                    .CHG_YMD = ""
                    .INPMAN = ""
                    .CNTER = -1 '強制ledger再作成

                    .CNTER_Htu = -1 '強制htudate再作成
                    .CNTER_Jyu = -1 '強制jyudate再作成
                    .CNTER_Sir = m_Sirsk.CNTER '仕入先は複写
                End With

                '伝票情報フィールドクリア
                '------------------------
                PnRet = ClearBd_ForCopyAdd(PL_HidukeErr_Msg)
                ' Only a negative result stops here, while the other helpers stop on any non-zero
                ' value; Exit Sub inside Try still runs Finally, so the form ends in InitErr.
                If PnRet < 0 Then
                    Exit Sub  'エラー終了
                End If
                With m_Target
                    ' The m_Target ids are cleared again after ClearBd_ForCopyAdd, and the memo is
                    ' taken from the clone so that SetHd_FromStruct shows the same text.
                    .DATA_NO = 0
                    .HDATA_NO = 0
                    .JDATA_NO = 0
                    .MEMO = m_SirNew.MEMO
                End With

                '計上日の再設定
                '--------------
                ResetKjnDate(m_SirNew.DEN_YMD, False, True)

                '仕入先が変っていたらヘッダー再取得
                '--------------------------------------
                If g_CopySetting.Old_SIRSK_CD.Trim <> g_CopySetting.New_SIRSK_CD.Trim Then
                    ' Codes are compared after Trim, so "A01 " and "A01" count as the same
                    ' supplier and skip the header refetch.
                    PnRet = ReplaceHdFields_ForSirskChanging(PL_HidukeErr_Msg)
                    If PnRet <> 0 Then Exit Try 'エラー終了
                End If

                '通貨もしくは伝票日付変更時
                '--------------------------
                If m_SirOld.TUKA_CD.Trim <> m_SirNew.TUKA_CD.Trim _
                OrElse m_SirOld.DEN_YMD.Trim <> m_KjnDate.RateKjnYmd.Trim Then
                    '通貨branchで処理するため、cboTuka_SelectedIndexChanged(Nothing, Nothing)相当処理を実行。
                    cboTuka.SelectedIndex = MDL_FK25.FK25_GetTukaIdx(m_TukaLst, m_SirNew.TUKA_CD)
                    ' The handler is called directly with Nothing arguments to run the same
                    ' currency-branch processing as a user selection, and this call happens before
                    ' the rate is set.
                    cboTuka_SelectedIndexChanged(Nothing, Nothing)
                    ' JPY always gets rate 1; any other currency looks up the rate for RateKjnYmd,
                    ' which ResetKjnDate set just before.
                    If m_SirNew.TUKA_CD = "JPY" Then
                        m_SirNew.RATE = 1 'この処理を入れないと、JPY->FCで為替レート=0になる
                    Else
                        '計上日、為替相場再設定
                        m_SirNew.RATE = MDL_FK25.FK25_GetRate(m_SirNew.TUKA_CD, m_KjnDate.RateKjnYmd)
                    End If
                End If

                ' A currency change clears the body amounts; with an unchanged foreign currency, a
                ' rate change (for example 150 to 152) recalculates them, and JPY never
                ' recalculates.
                If m_SirOld.TUKA_CD.Trim <> m_SirNew.TUKA_CD.Trim Then
                    '旧ボディフィールドの金額クリア
                    PnRet = ClearBdKin_ForCopyAdd_ByChangTukaCd(PL_HidukeErr_Msg)
                    If PnRet <> 0 Then Exit Sub 'エラー終了
                ElseIf m_SirNew.TUKA_CD <> "JPY" AndAlso (m_SirOld.RATE <> m_SirNew.RATE) Then
                    'ボディフィールドの金額再計算
                    PnRet = RecalcBdKin_ForCopyAdd_ByChangRate(PL_HidukeErr_Msg)
                    If PnRet <> 0 Then Exit Sub 'エラー終了
                End If

                '現金,前金フラグ
                '---------------
                If .Old_GENKAKE_FL <> .New_GENKAKE_FL Then
                    ' The new cash flag goes into m_SirNew before
                    ' ReplaceDenku_ForGenkakeFlChanging runs, so that helper sees the new value.
                    m_SirNew.GENKAKE_FL = .New_GENKAKE_FL
                    PnRet = ReplaceDenku_ForGenkakeFlChanging(PL_HidukeErr_Msg)
                    If PnRet <> 0 Then Exit Try 'エラー終了
                End If

                '仕入先が変っているか内税フラグが変っていたら
                'ボディの金額再計算
                '----------------------------------------------
                If .Old_SIRSK_CD.Trim <> .New_SIRSK_CD.Trim OrElse .Old_TAX_PROC_FL <> .New_TAX_PROC_FL Then
                    ' If the supplier or the tax flag changed, the body amounts are recalculated
                    ' under the new tax flag; otherwise the existing tax information is pulled out
                    ' of the body list unchanged.
                    m_SirNew.TAX_PROC_FL = .New_TAX_PROC_FL

                    PnRet = ReCalcKinFields_ForTaxProcFlChanging(PL_HidukeErr_Msg)
                    If PnRet <> 0 Then Exit Sub 'エラー終了

                Else
                    PnRet = PullOutTaxInfoFromBdList_ForCopyAdd(PL_HeadCopy, PL_HidukeErr_Msg)
                    If PnRet <> 0 Then Exit Sub 'エラー終了
                End If
            End With 'g_CopySetting

            ' m_SirOld is cleared only after every comparison against it above has finished; from
            ' here on m_SirNew alone drives the display.
            m_SirOld.Initialize()
            ''-1-日付
            'ドキュメントcompで扱う日付はすべてyyyy/MM/dd
            SetHdDateDisplayFormat(m_Sirsk.SIME_TYPE)
            '-2-フィールド (主コントロール指定でVisible変更も)
            '-3-コントロール
            PnRet = SetHd_FromStruct(m_SirNew, PL_HidukeErr_Msg)
            If PnRet <> 0 Then
                Exit Try
            Else
                ' Overrides the path that SetHd_FromStruct just set: it is kept only when it
                ' contains a backslash, and otherwise both the text and the Tag are blanked.
                If m_SirNew.FILE_PATH.Contains("\") Then
                    lblFilePath.Text = m_SirNew.FILE_PATH
                    lblFilePath.Tag = m_SirNew.FILE_PATH
                Else
                    lblFilePath.Text = ""
                    lblFilePath.Tag = ""
                End If

            End If

            'Web_reportオプション
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                ' In copy-add the upload checkbox is always unchecked and disabled; the option
                ' only decides whether it is visible.
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            Else
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If

            '現金前金時は伝区を元に戻す
            ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)
            With m_Target
                ' The initial denku index follows the cash flag: Cash uses code "120", Mae uses
                ' "130", and every other value uses "110".
                Select Case .GENKAKE_FL
                    Case FKDef.genmGenKakeFl.Cash
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, "120")
                    Case FKDef.genmGenKakeFl.Mae
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, "130")
                    Case Else
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, "110")
                End Select
            End With

            'SPD位置決め


            Dim p As SpdComm2.gtypSpdFldInfo = m_SpdInfo.Fld(1)
            ' The column is visible only when HDATA_NO is non-zero; copy-add zeroed it above, so
            ' the column is hidden here.
            spd1_Main.Columns(p.Retu).Visible = (m_Target.HDATA_NO <> 0) '一覧から選択時のみ表示

            '明細MR設定
            PnRet = SetSpdFromList(m_SirNew.Bd, PL_HidukeErr_Msg)
            If PnRet <> 0 Then Exit Try

            PnRet = SetFooterPropaties(PL_HidukeErr_Msg)
            If PnRet <> 0 Then Exit Try

            ' Totals are refreshed before the tax overwrite below, so the overwritten tax sum
            ' replaces the refreshed one.
            RefreshTotal(-1)

            '消費時消費税明細部分で内税区分＝手入力の場合に限り、明細の消費税額を消費税合計に加算する。
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                ' For DenSoto or DenMeisaiSoto slips that have old tax lines, txtZeiSum is rebuilt
                ' as the sum of their IKKATUZEI (for example 800 + 1000 = 1800), and each line is
                ' also copied into its matching rate total.
                If m_TaxLineOldData.Count > 0 Then
                    With txtZeiSum
                        .Value = 0
                        For i As Integer = 0 To m_TaxLineOldData.Count - 1
                            .Value += m_TaxLineOldData(i).IKKATUZEI
                            Uwagaki_TotalByZeirit(i)

                        Next i
                        ' Marking the box as modified and calling its Validating handler directly
                        ' makes the rebuilt sum go through the same processing as a typed value.
                        .Modified = True
                    End With
                    txtZeiSum_Validating(txtZeiSum, Nothing)
                End If
            End If

            ' m_bCopyAddExMode is only set here, never cleared, and it turns on when the supplier,
            ' the tax flag, or the Old_SIHSK_CD versus m_Sihsk.CD comparison differs.
            SubChangeMode(MyMode.Add_2)
            If (g_CopySetting.Old_SIRSK_CD.Trim <> g_CopySetting.New_SIRSK_CD.Trim) OrElse
               (g_CopySetting.Old_TAX_PROC_FL <> g_CopySetting.New_TAX_PROC_FL) OrElse
               (g_CopySetting.Old_SIHSK_CD.Trim <> m_Sihsk.CD.Trim) Then
                m_bCopyAddExMode = True
            End If
            Pl_Succeeded = True

        Catch exExcept As Exception
            Dim stTrace As New StackTrace
            ' Frame 0 of a new StackTrace is this method, so the message ends with the class and
            ' method name.
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            PL_HidukeErr_Msg = exExcept.Message & vbNewLine & vbNewLine _
             & stFrm.GetMethod.ReflectedType.ToString & vbNewLine & stFrm.GetMethod.Name

        Finally
            'ここがコピー新規モードのエントリポイント
            '---------------------------------------
            Me.Enabled = True
            ' Finally runs after success, Exit Try, Exit Sub or an exception; the form is
            ' re-enabled first so that InitErr and focus changes can apply.
            If Not Pl_Succeeded Then
                SubChangeMode(MyMode.InitErr)
            End If

            '初期処理成功時（Enable=TrueであればFocus可）
            Try
                ' Focus errors are swallowed so that the messages below are still shown.
                If PL_ErrCtl IsNot Nothing AndAlso PL_ErrCtl.Enabled Then
                    PL_ErrCtl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                PL_ErrCtl = Nothing
            Catch ex As Exception
            End Try
            ' Any collected message is shown; on failure a second message tells the user to close
            ' the screen and reopen it from the menu.
            If PL_HidukeErr_Msg <> "" Then
                MessageBox.Show(PL_HidukeErr_Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If Not Pl_Succeeded Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbNewLine &
                    "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
    '検索結果
    Private Sub SubModeQuickEdit_2(ByVal PI_DataNo As Integer, ByVal PI_Mode As MyMode)

        Dim PL_HidukeErr_Msg As String = ""
        Dim PL_ErrCtl As Control = Nothing
        ' As in copy-add, this flag becomes True only at the end of the Try block and selects the
        ' Finally branch.
        Dim Pl_Succeeded As Boolean = False

        Try
            '画面項目を変更
            '----------------
            Me.Enabled = False
            '一旦ハジメニ戻ろう用に、ミニ版のHensuuClear処理
            HensuuClear_On_DataInput()

            m_SirOld.Initialize()
            ''上側
            '「伝票」モード
            '-         データNo   伝区  指定伝票NOモード
            'EDIT_2    変数       変数  FALSE(現在画面に表示のものを再表示)
            'EDIT_1    変数       変数  TRUE(検索して表示)
            'ADD_1     0          Form.Load処理にて初期化  FALSE

            '「一覧」モード Search_2 Main
            'DELETE_1  変数       変数

            Select Case PI_Mode
                ' The edit modes load in Edit_1 and every other mode loads in Delete_1; the
                ' requested mode is applied only after a successful load.
                Case MyMode.Edit_2, MyMode.QuickEditWithAutoUnload
                    SubChangeMode(MyMode.Edit_1)
                Case Else
                    SubChangeMode(MyMode.Delete_1)
            End Select
            ' The data number must be in m_Target before ErrCheck_Edit_1 runs.
            m_Target.DATA_NO = PI_DataNo

            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.QuickEditWithAutoUnload
                    ' Without the edit right, editing, row operations and the database update are
                    ' all turned off; the delete path always disables editing and allows the
                    ' update only with the delete right.
                    If Not m_Kengen.Edit Then
                        '対象項目の編集不可
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .RowMov = False
                            .DbKousin = False
                        End With
                    End If

                Case Else
                    With m_GamenKyoka
                        .EditValue = False
                        .RowAdd = False
                        .RowDel = False
                        .RowMov = False
                        .DbKousin = m_Kengen.Delete
                    End With

            End Select


            ' The form is shown before ErrCheck_Edit_1, which may hand back a control in PL_ErrCtl
            ' for focusing.
            If Me.Visible = False Then Me.Show()
            If ErrCheck_Edit_1(PL_ErrCtl, PL_HidukeErr_Msg, True) <> 0 Then
                Exit Try
            End If

            ''-1-日付表示
            SetHdDateDisplayFormat(m_Sirsk.SIME_TYPE)

            ''-2-フィールド
            If SetHd_FromStruct(m_SirNew, PL_HidukeErr_Msg) <> 0 Then
                Exit Try
            End If

            'Web_reportオプション
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False

                With m_SirNew
                    ' With the web-report option on, a failed connection, Azure info lookup or
                    ' chobo query fails the whole load, not just the file label.
                    If MDL_FK30_WebReport.ConnectToWebReportDB(PL_HidukeErr_Msg) <> 0 Then
                        Exit Try
                    End If

                    'Azure関連情報取得
                    If MDL_FK30_WebReport.GetWRAzureInfo(PL_HidukeErr_Msg) <> 0 Then
                        Exit Try
                    End If
                    'Azure関連情報取得成功時
                    Dim dtWRChoboInfo = New DataSet
                    '長帳票情報有無をチェックする
                    If MDL_FK30_WebReport.GetWRChoboInfo("in", "", m_PgTableInfo.PG_ID, .DATA_NO, m_PgTableInfo.PG_NM, dtWRChoboInfo, PL_HidukeErr_Msg, "1", "") <> 0 Then
                        Exit Try
                    Else
                        If dtWRChoboInfo.Tables(0).Rows.Count <> 0 Then
                            If CType(dtWRChoboInfo.Tables(0).Rows(0)("CHOBO_ID"), String).Trim <> "" Then
                                'Azure File URL
                                Dim PL_Url As String = "https://" & m_WRAzureInfo.ST_USER & ".file.core.windows.net/" & FK01.gunyWR_KEIYAKU_ID & "/in/" & m_PgTableInfo.PG_ID & "/" & CType(dtWRChoboInfo.Tables(0).Rows(0)("UP_FILE_NM"), String).Trim
                                lblFilePath.Text = CType(dtWRChoboInfo.Tables(0).Rows(0)("DW_FILE_NM"), String).Trim
                                lblFilePath.Tag = PL_Url
                            Else
                                lblFilePath.Text = .FILE_PATH
                                lblFilePath.Tag = .FILE_PATH
                            End If
                        Else
                            lblFilePath.Text = .FILE_PATH
                            lblFilePath.Tag = .FILE_PATH
                        End If
                    End If
                End With
            Else
                ' With the option off, the checkbox is hidden and lblFilePath keeps the FILE_PATH
                ' that SetHd_FromStruct set.
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False

            End If


            '現金前金時は伝区を元に戻す
            ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)
            With m_Target
                Select Case .GENKAKE_FL
                    Case FKDef.genmGenKakeFl.Cash
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, "120")
                    Case FKDef.genmGenKakeFl.Mae
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, "130")
                    Case Else
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, "110")
                End Select
            End With

            'SPD位置決め


            Dim p As SpdComm2.gtypSpdFldInfo = m_SpdInfo.Fld(1)
            spd1_Main.Columns(p.Retu).Visible = (m_Target.HDATA_NO <> 0) '一覧から選択時のみ表示

            If SetSpdFromList(m_SirNew.Bd, PL_HidukeErr_Msg) <> 0 Then Exit Try '一覧反映
            If SetFooterPropaties(PL_HidukeErr_Msg) <> 0 Then Exit Try 'フッダ表示
            ' For DEN_NO 999999999 the total label is the sum of the body IKKATUZEI (for example
            ' 100 + 250 = 350) instead of the RefreshTotal result.
            If m_SirNew.DEN_NO = 999999999 Then
                '-4-金額
                Dim PL_TotalSir As Decimal
                PL_TotalSir = 0
                For i As Integer = 0 To m_SirNew.Bd.Count - 1
                    With m_SirNew.Bd(i)
                        PL_TotalSir += .IKKATUZEI
                    End With
                Next
                SetNumericLabelText(lblGokeiKin, PL_TotalSir)
            Else
                RefreshTotal(-1)
            End If

            '消費時消費税明細部分の内税区分＝手入力、手入力＋内税の時、
            '明細の消費税額を消費税合計に加算する。
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                ' Same tax-sum rebuild as in copy-add; it runs after the totals so that its value
                ' wins.
                If m_TaxLineOldData.Count > 0 Then
                    With txtZeiSum
                        .Value = 0
                        For i As Integer = 0 To m_TaxLineOldData.Count - 1
                            .Value += m_TaxLineOldData(i).IKKATUZEI
                            Uwagaki_TotalByZeirit(i)

                        Next i
                        .Modified = True
                    End With
                    txtZeiSum_Validating(txtZeiSum, Nothing)
                End If
            End If

            ' Switches to the requested mode last, replacing the Edit_1 or Delete_1 mode used
            ' while loading.
            SubChangeMode(PI_Mode)
            Pl_Succeeded = True

        Catch exExcept As Exception
            Dim stTrace As New StackTrace
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            PL_HidukeErr_Msg = exExcept.Message & vbNewLine & vbNewLine _
             & stFrm.GetMethod.ReflectedType.ToString & vbNewLine & stFrm.GetMethod.Name
        Finally
            ' On success the form is enabled, shown and focused; on failure it goes to InitErr
            ' with focus on btnF12, and only in that case is the message shown.
            If Pl_Succeeded Then
                Me.Enabled = True
                Me.Show()
                '初期処理成功時（Enable=TrueであればFocus可）
                Try
                    If PL_ErrCtl IsNot Nothing AndAlso PL_ErrCtl.Enabled Then
                        PL_ErrCtl.Focus()
                    Else
                        Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                    End If
                    PL_ErrCtl = Nothing
                Catch ex As Exception
                End Try
            Else
                SubChangeMode(MyMode.InitErr)
                Me.Enabled = True
                Me.Show()
                Try
                    btnF12.Focus()
                Catch ex As Exception
                End Try
                If Me.Visible = False Then
                    Me.Show()
                End If
                If PL_HidukeErr_Msg <> "" Then
                    MessageBox.Show(PL_HidukeErr_Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try

    End Sub

    '上側フィールドの内容をデータベースに上書き
    'PI_HdOldの値は逐一書換えを行う。
    Private Function SetHd_FromStruct(ByRef PI_HdNew As CLS_D31_Sir.gtypSirHd, ByRef PO_ErrMsg As String) As Integer
        ' -255 is returned whenever the Try block exits before the end, including a failed staff
        ' search, which leaves PO_ErrMsg empty.
        Dim PL_RetCode As Integer = -255
        Try
            PO_ErrMsg = ""
            'フィールドへのセットと同時にコントロールへのセット
            '--------------------------------------------

            ''## 計上済みか？
            chkKeijoFl.Checked = (PI_HdNew.KEIJO_FL And CBool(FKDef.genmKeijoFl.Sumi))

            '## 伝票日付
            txtDenYmd.Text = PI_HdNew.DEN_YMD
            ' Each programmatic set clears Modified so that it is not taken as user input.
            txtDenYmd.Modified = False

            '## 受渡し日付
            txtSimeYmd.Text = Com06.Com06_99toDD(PI_HdNew.SIME_YMD)
            txtSimeYmd.Modified = False

            '担当者
            If (FK02.FK02_Search_Tanto(PI_HdNew.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0) Then Exit Try
            ' m_Tanto is taken from FK02.gusrFK02_Tanto after a successful search over all usage
            ' states.
            m_Tanto = FK02.gusrFK02_Tanto
            txtTanCd.Text = m_Tanto.TAN_CD.Trim
            txtTanCd.Modified = False
            lblTanRm.Text = m_Tanto.TAN_RM.Trim
            lblJigyouRm.Text = m_Tanto.JIGYOU_RM

            '御担当
            txtGotantou.Text = PI_HdNew.GOTANTOU

            '直送先
            txtChokusoCd.Text = ""
            ' The delivery fields are blanked first, so ADR3 and ADR4 stay empty unless the
            ' supplier is Soto.
            txtChokusoCd.Modified = False
            txtChokusoNm1.Text = ""
            txtChokusoNm2.Text = ""
            txtPostNo.Text = ""
            txtAdr1.Text = ""
            txtAdr2.Text = ""
            txtAdr3.Text = ""
            txtAdr4.Text = ""
            txtTelNo.Text = ""
            txtFaxNo.Text = ""

            txtChokusoCd.Text = PI_HdNew.CHOKUSO_CD
            txtChokusoCd.Modified = False
            txtChokusoNm1.Text = PI_HdNew.CHOKUSO_NM1
            txtChokusoNm2.Text = PI_HdNew.CHOKUSO_NM2
            txtPostNo.Text = PI_HdNew.POST_NO
            txtAdr1.Text = PI_HdNew.ADR1
            txtAdr2.Text = PI_HdNew.ADR2
            txtTelNo.Text = PI_HdNew.TELNO
            txtFaxNo.Text = PI_HdNew.FAXNO
            If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                txtAdr3.Text = PI_HdNew.ADR3
                txtAdr4.Text = PI_HdNew.ADR4
            End If

            txtTikuCd.Text = PI_HdNew.TIKU_CD
            lblTikuNm.Text = PI_HdNew.TIKU_NM

            '件名
            txtKenmei.Text = PI_HdNew.KENMEI

            '要注意
            If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                ' SHIP_VIA is kept only for Soto suppliers; line breaks become spaces in the
                ' label.
                m_Target.SHIP_VIA = PI_HdNew.SHIP_VIA
                lblShipVia.Text = PI_HdNew.SHIP_VIA.Replace(vbNewLine, " ")
            Else
                m_Target.SHIP_VIA = ""
                lblShipVia.Text = ""
            End If

            '通貨-コントロールのイベントが発生するので、コントロールへのセット～
            cboTuka.SelectedIndex = MDL_FK25.FK25_GetTukaIdx(m_TukaLst, PI_HdNew.TUKA_CD)
            ' The handler is called directly because setting the index alone is not relied on; the
            ' currency combo is read-only for Uti suppliers.
            cboTuka_SelectedIndexChanged(Nothing, Nothing)
            cboTuka.ReadOnly = (m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Uti)

            '為替
            txtRate.Value = PI_HdNew.RATE
            ' Read-only status checks m_Target.TUKA_CD, not PI_HdNew.TUKA_CD.
            txtRate.ReadOnly = (m_Target.TUKA_CD = "JPY")

            '摘要
            '必須入力
            txtTekiCd.Text = PI_HdNew.TEKI_CD
            txtTekiCd.Modified = False
            txtTekiNm1.Text = PI_HdNew.TEKI_NM1
            txtTekiNm2.Text = PI_HdNew.TEKI_NM2

            '現金前金フラグ
            'm_Targetを経由して設定
            SetRadGenkakeFl(m_Target.GENKAKE_FL)

            'メモ
            m_Target.MEMO = PI_HdNew.MEMO
            ' The button text and colour depend on the trimmed memo; in the label CR and LF are
            ' each replaced, so CRLF becomes two spaces.
            If m_Target.MEMO.Trim = "" Then
                btnMemo.Text = "メモ 無"
                btnMemo.BackColor = CtlDef.btnColorMemoOff
            Else
                btnMemo.Text = "メモ 有"
                btnMemo.BackColor = CtlDef.btnColorMemoOn
            End If
            lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

            'Azure File
            lblFilePath.Text = PI_HdNew.FILE_PATH
            ' Set unconditionally here; both mode routines may override it afterwards.
            lblFilePath.Tag = PI_HdNew.FILE_PATH

            ' Success is marked only after every control has been set.
            PL_RetCode = 0
        Catch exExcept As Exception
            Dim stTrace As New StackTrace
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = exExcept.Message & vbNewLine & vbNewLine _
             & stFrm.GetMethod.ReflectedType.ToString & vbNewLine & stFrm.GetMethod.Name
        End Try
        Return PL_RetCode
    End Function

    '====================================
    '概要:消費税ラベルへの内訳割増表示（スピード向上のため専用関数化）
    '機能:ラベルフィールドへのm_TaxLine(PI_idx)内訳データへの書込み
    '   :フィールド構造、構成の変更時に再設計が必要
    '履歴:2012/10/03 初版
    '引数: PI_idx = フィールドデータのインデックス
    '出力:
    '戻値:なし
    Private Sub Uwagaki_TotalByZeirit(ByVal PI_idx As Integer)
        ' Finds the first rate total whose KAZEI_CD and Decimal-converted ZEIRIT match old tax
        ' line PI_idx (10 and 10.0 match), copies its three tax amounts and stores the entry back
        ' at index i; with no match, nothing changes.
        If g_TotalByZeirit.Count > 0 Then
            Dim PL_TotalByZeirit As New typTotalByZeirit
            For i As Integer = 0 To g_TotalByZeirit.Count - 1
                PL_TotalByZeirit = g_TotalByZeirit(i)
                With PL_TotalByZeirit
                    If .KAZEI_CD = m_TaxLineOldData(PI_idx).KAZEI_CD AndAlso
                                        .ZEIRIT = CType(m_TaxLineOldData(PI_idx).ZEIRIT, Decimal) Then
                        .IKKATUZEI = m_TaxLineOldData(PI_idx).IKKATUZEI
                        .Kake_IKKATUZEI = m_TaxLineOldData(PI_idx).KAIK_IKKATUZEI
                        .Syokeihi_IKKATUZEI = m_TaxLineOldData(PI_idx).MIHA_IKKATUZEI
                        ' The entry is assigned back to index i so that the list holds the changed
                        ' values.
                        g_TotalByZeirit(i) = PL_TotalByZeirit
                        Exit For
                    End If
                End With
            Next i
        End If
    End Sub

#End Region

End Class
