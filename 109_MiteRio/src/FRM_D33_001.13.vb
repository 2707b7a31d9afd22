' Recomputes the expense and allocation totals shown on the purchase entry form. Rebuilds the
' per-line allocation array from comma-joined fields of the previously loaded record, and runs the
' foreground half of insert and update. RefreshTotal fills the m_nHaifuTotal_* and m_nHaifuGap_*
' fields and the total labels, and the insert and update routines later read those same totals to
' size the settlement plan amount, so RefreshTotal must have run against the current grid first.
' Insert and update each validate, load header, body and grid into m_SirNew, decide the settlement
' plan, check the payment closing date, ask for confirmation, then start bgwKousin with m_BgKousin
' describing the task. Any failure before the worker starts is reported through m_BgKousin and
' SubAfterKousinBtn instead.
Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

    '-- スプレッドの構造体

    '-- コントロール操作用

    '-- 処理用フィールド

    '-- 発生経費等の合計とラベル

    '-- 配賦済みの輸出額と各計と差
    '-- 配賦差金

    '-- 更新処理、速報処理、基本情報

    '-- 仕入明細の配賦金額

    '-- 発生経費等の変更がおきたときに再集計する
    Private Function RefreshTotal() As Integer
        ' Starts at -255, so an exception or the early grid-initialising exit both return failure;
        ' only a full pass sets 0.
        RefreshTotal = -255
        Dim sErrMsg As String = ""

        Try
            ' No radio controls yet means the expense rows are not built. Exit Try skips every
            ' total, keeps the previous field values and label text, and shows no message because
            ' sErrMsg stays empty.
            If m_Ctrl_RadioKanzeiList.Count = 0 Then
                '-- グリッド初期化時
                Exit Try
            End If

            '-- 配賦額等を初期化
            m_nHaifuTotal_Kanzei = 0
            m_nHaifuTotal_Keihi = 0
            m_nHaifuTotal_Sonota = 0
            '-- 発生経費等を初期化
            m_nKanzeiGokei = 0
            m_nSyokeihiGokei = 0
            m_nSonotaGokei = 0

            '-- 発生経費の合計
            For i As Integer = 0 To m_Ctrl_KinList.Count - 1
                ' Each expense row goes to exactly one bucket: customs if its customs radio is
                ' checked, otherwise expenses if that radio is checked, otherwise other. The radio
                ' lists are indexed by the amount list's index, so they must hold at least as many
                ' entries as m_Ctrl_KinList.
                If m_Ctrl_RadioKanzeiList(i).Checked Then
                    m_nKanzeiGokei += m_Ctrl_KinList(i).Value
                ElseIf m_Ctrl_RadioSyokeihiList(i).Checked Then
                    m_nSyokeihiGokei += m_Ctrl_KinList(i).Value
                Else
                    m_nSonotaGokei += m_Ctrl_KinList(i).Value
                End If
            Next

            '-- ラベルに表示しておく
            SetNumericLabelText(lblKeihiKanzei, m_nKanzeiGokei)
            SetNumericLabelText(lblKeihiSyokeihi, m_nSyokeihiGokei)
            SetNumericLabelText(lblKeihiSonota, m_nSonotaGokei)
            SetNumericLabelText(lblKeihiGokei, m_nKanzeiGokei + m_nSyokeihiGokei + m_nSonotaGokei)

            '-- 経費額決定
            m_nKeihiGokei = m_nKanzeiGokei + m_nSyokeihiGokei + m_nSonotaGokei

            '-- スプレッドから配賦済みの輸出額の合計を求める（入力中も含む）
            If spd1_Main.RowCount <> 0 Then
                Dim nWrkCol As Integer

                '-- 配賦金額合計を計算
                Dim iLast As Integer = spd1_Main.RowCount - 1
                ' The grid holds one record per block of DanSuu rows; each field's Dan is its row
                ' offset inside the block and Retu its column. Example: RowCount 9 and DanSuu 3
                ' give iLast 8 and a last block start of 8-3+1=6, so blocks start at rows 0, 3 and
                ' 6. With RowCount 10 the bound is 7, the loop still stops at 6, and the trailing
                ' partial block is not summed.
                With m_SpdInfo
                    '-- データの最後から１行のため１減らしておく
                    nWrkCol = iLast - .DanSuu + 1
                    ' If the grid has fewer rows than DanSuu the bound is negative and no block is
                    ' summed, leaving all three allocation totals at 0.
                    For nRow As Integer = 0 To nWrkCol Step .DanSuu
                        With .Fld(fldId.HAIFU_KIN_KANZEI)
                            m_nHaifuTotal_Kanzei += SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.HAIFU_KIN_SYOKEIHI)
                            m_nHaifuTotal_Keihi += SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Dan, .Retu)
                        End With
                        With .Fld(fldId.HAIFU_KIN_SONOTA)
                            m_nHaifuTotal_Sonota += SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Dan, .Retu)
                        End With
                    Next
                End With
            End If

            '-- 経費額と配賦額の差金を求める
            m_nHaifuGap_Kanzei = CDec(lblKeihiKanzei.Text) - m_nHaifuTotal_Kanzei
            ' The gaps subtract from the label text just written rather than from the m_n*Gokei
            ' fields, so they rely on SetNumericLabelText producing text that CDec can read back.
            ' Example: customs expenses of 1,000 with 900 already allocated give a customs gap of
            ' 100.
            m_nHaifuGap_Keihi = CDec(lblKeihiSyokeihi.Text) - m_nHaifuTotal_Keihi
            m_nHaifuGap_Sonota = CDec(lblKeihiSonota.Text) - m_nHaifuTotal_Sonota

            '-- ラベル等に表示しておく
            SetNumericLabelText(lblHaifuGokei_Kanzei, m_nHaifuTotal_Kanzei)
            SetNumericLabelText(lblHaifuGokei_Keihi, m_nHaifuTotal_Keihi)
            SetNumericLabelText(lblHaifuGokei_Sonota, m_nHaifuTotal_Sonota)
            SetNumericLabelText(lblHaifuGap_Kanzei, m_nHaifuGap_Kanzei)
            SetNumericLabelText(lblHaifuGap_Keihi, m_nHaifuGap_Keihi)
            SetNumericLabelText(lblHaifuGap_Sonota, m_nHaifuGap_Sonota)

            RefreshTotal = 0
        Catch ex As Exception
            ' A trace built here has this method as frame 0, so the message names the form type
            ' and RefreshTotal; the box is shown from the Finally only when sErrMsg was filled.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '-- 仕入明細の配賦金額を取得する
    Private Function GetMeisaiHaifuKin() As Integer
        ' Returns 0 on success and -255 after any exception; the error text is shown here, so
        ' callers only need to test the code.
        GetMeisaiHaifuKin = -255
        Dim sErrMsg As String = ""

        Try
            '-- 前処理
            m_SirMeiHaifu = Nothing

            Dim sHaifuMeiSeq() As String = Nothing
            Dim sHaifuMei_Kanzei() As String = Nothing
            Dim sHaifuMei_Keihi() As String = Nothing
            Dim sHaifuMei_Sonota() As String = Nothing

            ' The four fields of the previously loaded record are parallel comma lists: the n-th
            ' piece of each belongs to the same purchase line. A null field throws inside Split
            ' and ends in the Catch, with m_SirMeiHaifu left as Nothing from the reset above.
            With m_SirOld
                sHaifuMeiSeq = .HAIFU_MEI_SEQ.Split(",")
                sHaifuMei_Kanzei = .HAIFU_MEI_KANZEI.Split(",")
                sHaifuMei_Keihi = .HAIFU_MEI_KEIHI.Split(",")
                sHaifuMei_Sonota = .HAIFU_MEI_SONOTA.Split(",")
            End With

            ' The array length follows the sequence list alone. Shorter amount lists pad the
            ' missing entries with 0, and extra amount pieces are ignored. Example: sequence "3,5"
            ' with customs "100" gives entries (3, 100, 0, 0) and (5, 0, 0, 0).
            If sHaifuMeiSeq.Length > 0 Then
                ReDim m_SirMeiHaifu(sHaifuMeiSeq.Length - 1)
                For i As Integer = 0 To sHaifuMeiSeq.Length - 1
                    ' Pieces that IsNumeric rejects, blanks included, become 0 instead of raising
                    ' a conversion error.
                    If IsNumeric(sHaifuMeiSeq(i)) Then
                        '-- 配賦明細Seq
                        m_SirMeiHaifu(i).SireMeiSeq = CInt(sHaifuMeiSeq(i))
                    Else
                        m_SirMeiHaifu(i).SireMeiSeq = 0
                    End If

                    ' The Length test comes first, so AndAlso never indexes past the end of a
                    ' shorter list.
                    If sHaifuMei_Kanzei.Length > i AndAlso IsNumeric(sHaifuMei_Kanzei(i)) Then
                        '-- 配賦済み輸出額（関税）
                        m_SirMeiHaifu(i).HaifuKin_Kanzei = CDec(sHaifuMei_Kanzei(i))
                    Else
                        m_SirMeiHaifu(i).HaifuKin_Kanzei = 0
                    End If

                    If sHaifuMei_Keihi.Length > i AndAlso IsNumeric(sHaifuMei_Keihi(i)) Then
                        '-- 配賦済み輸出額（経費等）
                        m_SirMeiHaifu(i).HaifuKin_Keihi = CDec(sHaifuMei_Keihi(i))
                    Else
                        m_SirMeiHaifu(i).HaifuKin_Keihi = 0
                    End If

                    If sHaifuMei_Sonota.Length > i AndAlso IsNumeric(sHaifuMei_Sonota(i)) Then
                        '-- 配賦済み輸出額（その他）
                        m_SirMeiHaifu(i).HaifuKin_Sonota = CDec(sHaifuMei_Sonota(i))
                    Else
                        m_SirMeiHaifu(i).HaifuKin_Sonota = 0
                    End If
                Next
            Else
                ReDim m_SirMeiHaifu(0)
                m_SirMeiHaifu.Initialize()
            End If

            GetMeisaiHaifuKin = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#Region " 登録処理（追加）（スレッド実行）"
    ''' <summary>
    ''' Foreground half of the insert. It validates the form and loads it into m_SirNew, settles the
    ''' settlement-plan request, applies the payment-closing rules, confirms with the user and then
    ''' starts bgwKousin. Each step returns 0 for success, and any other value ends the chain
    ''' through Exit Try with the message left in sErrMsg for the Finally.
    ''' </summary>
    Private Sub SubDataInsert()

        Dim sErrMsg As String = ""
        Dim ret As Integer
        Dim nErrFocusRow As Integer = -1
        Dim nErrFocusCol As Integer = -1
        Dim sMsg As String = ""
        Dim ctlErr As Control = Nothing
        ' Set True only after the worker has started. While it is False the Finally reports the
        ' run as failed, and this is how every early exit, a declined confirmation included,
        ' reaches SubAfterKousinBtn.
        Dim btnReset As Boolean = False

        Try
            ' Reset at the start of each run, so a value left in m_nSokudenType by an earlier run
            ' does not carry into this one.
            m_nSokudenType = enmSokudenType.None

            CellUpdateFromEditor(btnF5)
            '-- コントロール使用禁止
            Me.Enabled = False

            '-- 操作ログ出力
            FK01.FK01_WriteOpeLog("追加", _
                                  "仕入先コード: " & Me.txtSirskCd.Text & ", " & _
                                  "伝票日付: " & Me.txtDenYmd.Text.Trim)

            '-- エラーチェック
            ret = ErrCheck_2(ctlErr, nErrFocusRow, nErrFocusCol, sErrMsg)
            ' Besides sErrMsg, ErrCheck_2 fills ctlErr, nErrFocusRow and nErrFocusCol. The Finally
            ' copies these into m_BgKousin's focus fields.
            If ret <> 0 Then
                Exit Try
            End If

            '-- ヘッダーデータの読込み（New側）
            ret = ReadHdControlsToStruct(sErrMsg)
            ' The order is fixed: header, then body list, then grid, each only after the previous
            ' one returned 0, so the worker is never started on a partly loaded m_SirNew.
            If ret <> 0 Then
                Exit Try
            End If

            '-- 明細データの読込み（New側）
            ret = UpdateBdList(sErrMsg)
            If ret <> 0 Then
                Exit Try
            End If

            '-- スプレッドのデータの読込み（New側）
            ret = ReadSpdToMotoHd(sErrMsg)
            If ret <> 0 Then
                Exit Try
            End If

            '-- 決済予定データの作成
            If m_SirNew.GENKAKE_FL = FKDef.genmGenKakeFl.Kake _
            AndAlso m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Tudo _
            AndAlso m_SirNew.KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                '-- 繰り返し毎にクリアされる値は利用のつどセットする
                With m_SirNew
                    ' The plan is rebuilt only when GENKAKE_FL is Kake, the supplier's SIME_TYPE
                    ' is Tudo and KEIJO_FL is Sumi. The amount is the three allocation totals kept
                    ' by RefreshTotal plus the three tax boxes; nothing here recomputes those
                    ' totals. Example: allocations of 1,000, 200 and 50 with taxes of 100, 0 and 0
                    ' give 1,350.
                    .AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.ReMake
                    .GokeiKin_for_KesaiYoteiData = m_nHaifuTotal_Kanzei + m_nHaifuTotal_Keihi + m_nHaifuTotal_Sonota

                    '-- 消費税等も算出額の一部となっている
                    .GokeiKin_for_KesaiYoteiData += txtZei.Value + txtZei2.Value + txtZei3.Value

                    ' The record is reset before the lookup, so no record from an earlier run goes
                    ' into GetOneKaisyu.
                    .KaisyuMstRec.Initialize()
                    '-- 都度締めで計上済みの場合、決済予定データを作成
                    ret = m_clsKaisyu.GetOneKaisyu(m_sKaisyuCd, _
                                                   m_SirNew.GokeiKin_for_KesaiYoteiData, _
                                                   m_SirNew.KaisyuMstRec, sErrMsg)
                    If ret <> 0 Then
                        ' Code 15 gets a message that names the method code and amount and points
                        ' to the method registration screen. Any other non-zero code keeps
                        ' whatever sErrMsg holds after the call. Either way the insert stops.
                        If ret = 15 Then
                            sErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf & _
                                      "都度締切の決済予定データを作成できません。" & vbCrLf & _
                                      "（回収方法コード[" & m_sKaisyuCd & "]　" & _
                                       "対象金額[" & m_SirNew.GokeiKin_for_KesaiYoteiData & "]" & "）" & vbCrLf
                            sErrMsg &= vbCrLf & _
                                       "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf & _
                                       "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf & _
                                       "範囲内になるデータが登録されているか確認して下さい。"
                        End If
                        Exit Try
                    End If
                End With
            Else
                '-- 作成しないことの確認
                With m_SirNew
                    ' In every other case the worker is told DeleteOnly, with a zero amount and a
                    ' reset method record.
                    .AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.DeleteOnly
                    .GokeiKin_for_KesaiYoteiData = 0
                    .KaisyuMstRec.Initialize()
                End With
            End If

            '-- 支払締日当日以降の操作
            If Trim(m_Sihsk.SHA_SIM_YMD) <> "" Then
                ' The check runs only when m_Sihsk has a closing date. Dates are compared as
                ' strings, which orders them correctly only when both are same-width, year-first
                ' digit strings. If the m_Sihsk date is earlier than the header's, no Case matches
                ' and nothing is added.
                Dim wSimeYMD_sir As String = Com06_99toDD(m_Sihsk.SHA_SIM_YMD) '-- 仕入明細の支払締年月日
                Dim wSimeYMD As String = txtSimeYmd.Text '-- 仕入ヘッダの締年月日
                Dim wSimeYMD_disp As String = txtSimeYmd.DisplayText '-- 仕入ヘッダの締年月日（画面表示）

                '-- 文字列の比較
                Select Case wSimeYMD_sir
                    ' With gunySIHAKYOKA_KBN Ari, every matching case only appends a warning to
                    ' sMsg for the Yes/No prompt. Without Ari, every matching case blocks: equal
                    ' dates with SHA_FL Sumi or not, and a later m_Sihsk date, each set sErrMsg
                    ' and leave via Exit Try. CHU_PRN_FL only changes the wording.
                    Case Is >= wSimeYMD
                        If wSimeYMD_sir = wSimeYMD Then
                            If m_Sihsk.SHA_FL = FKDef.genmShaFl.Sumi Then
                                If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                    If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                        sMsg &= wSimeYMD_disp & "の支払締切済みです。" & vbCrLf
                                        sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_disp & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                    Else
                                        sMsg &= wSimeYMD_disp & "の支払締切済み、支払書発行済みです。" & vbCrLf
                                        sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_disp & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf & vbCrLf
                                    End If
                                Else
                                    If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                        sErrMsg = wSimeYMD_disp & "の支払締切済みです。" & vbCrLf
                                        sErrMsg &= "登録できません。"
                                    Else
                                        sErrMsg = wSimeYMD_disp & "の支払締切済み、支払書発行済みです。" & vbCrLf
                                        sErrMsg &= "登録できません。"
                                    End If
                                    Exit Try
                                End If
                            Else
                                If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                    If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                        sMsg &= wSimeYMD_disp & "の支払締切済みです。" & vbCrLf
                                        sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_disp & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                    Else
                                        sMsg &= wSimeYMD_disp & "の支払締切済み、支払書未発行です。" & vbCrLf
                                        sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_disp & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                    End If
                                Else
                                    If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                        sErrMsg = wSimeYMD_disp & "の支払締切済みですので登録できません。"
                                    Else
                                        sErrMsg = wSimeYMD_disp & "の支払締切済みですので登録できません。" & vbCrLf
                                        sErrMsg &= "支払書は未発行です。"
                                    End If
                                    Exit Try
                                End If
                            End If
                        Else
                            If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                    sMsg &= wSimeYMD_disp & "の支払締切済みです。" & vbCrLf
                                    sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_disp & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    sMsg &= wSimeYMD_disp & "の支払締切済みです。" & vbCrLf
                                    sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_disp & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            Else
                                sErrMsg = wSimeYMD_disp & "の支払締切済みです。" & vbCrLf
                                sErrMsg &= "登録できません。"
                                Exit Try
                            End If
                        End If
                End Select
            End If

            ' Collected warnings need an explicit Yes; the default button is No (Button2).
            If sMsg <> "" Then
                If MessageBox.Show(sMsg & "この内容で登録しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    '-- 処理続行
                Else
                    ' Exit Sub inside the Try still runs the Finally. btnReset is still False
                    ' there, so declining is reported as an error result with an empty message.
                    Exit Sub
                End If
            End If

            '-- バックグラウンドで更新開始
            With m_BgKousin
                ' RunWorkerAsync is given no argument, so m_BgKousin (reset, marked DataInsert,
                ' stamped with the time from gcnnMain.GetSvrTime) and the freshly reset
                ' m_BgKick_WithWait are what describe this task.
                .Initialize()
                .TaskType = bgKousinType.DataInsert
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()

            Me.bgwKousin.RunWorkerAsync()
            ' Set only after RunWorkerAsync returns. If that call throws, for example because the
            ' worker is still busy, the Catch runs with btnReset still False and the failure is
            ' reported like any other.
            btnReset = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod().Name
        Finally
            ' On every path that did not start the worker, a failed DataInsert result carrying the
            ' message and focus target is passed to SubAfterKousinBtn. Me.Enabled was set False
            ' earlier, and nothing in this method sets it back.
            If btnReset = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataInsert
                    .Result = bgKousinResult.Err
                    .ErrMsg = sErrMsg
                    .FocusRow = nErrFocusRow
                    .FocusCol = nErrFocusCol
                    .FocusCtl = ctlErr
                End With
                SubAfterKousinBtn()
            End If
        End Try

    End Sub
#End Region

#Region "登録処理（修正）"
    ''' <summary>
    ''' Foreground half of the update, following the same chain as SubDataInsert with three
    ''' differences. The settlement plan also carries UtiKaikKin and UtiMihaKin. The closing-date
    ''' check runs against both the stored and the newly entered closing date. Records already
    ''' transferred add a warning.
    ''' </summary>
    Private Sub SubDataUpdate()

        Dim sErrMsg As String = ""
        Dim sMsg As String = ""
        Dim ret As Integer
        Dim nErrFocusRow As Integer = -1
        Dim nErrFocusCol As Integer = -1
        Dim ctlErr As Control = Nothing
        Dim btnReset As Boolean = False

        Try
            m_nSokudenType = enmSokudenType.None

            ' As in the insert, this runs before the form is disabled and before ErrCheck_2, so
            ' validation and the reads see the state it leaves.
            CellUpdateFromEditor(btnF5)

            '-- コントロール使用禁止
            Me.Enabled = False

            '-- 操作ログ出力
            FK01.FK01_WriteOpeLog("修正", _
                                  "仕入No: " & Me.txtDenNo.Text & ", " & _
                                  "仕入先コード: " & Me.txtSirskCd.Text & ", " & _
                                  "伝票日付: " & Me.txtDenYmd.Text.Trim)

            '-- 更新前チェック
            ret = ErrCheck_2(ctlErr, nErrFocusRow, nErrFocusCol, sErrMsg)
            If ret <> 0 Then
                Exit Try
            End If

            '-- ヘッダーデータの読込み（New側）
            ret = ReadHdControlsToStruct(sErrMsg)
            If ret <> 0 Then
                Exit Try
            End If

            '-- 明細データの読込み（New側）
            ret = UpdateBdList(sErrMsg)
            If ret <> 0 Then
                Exit Try
            End If

            '-- スプレッドのデータの読込み（New側）
            ret = ReadSpdToMotoHd(sErrMsg)
            If ret <> 0 Then
                Exit Try
            End If

            '-- 決済予定データの作成
            If m_SirNew.GENKAKE_FL = FKDef.genmGenKakeFl.Kake _
            AndAlso m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Tudo _
            AndAlso m_SirNew.KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                '-- 繰り返し毎にクリアされる値は利用のつどセットする
                With m_SirNew
                    ' Same amount rule as the insert, written as one expression. Example:
                    ' allocations of 1,000, 200 and 50 plus taxes of 100, 0 and 0 give 1,350,
                    ' which UtiKaikKin then copies while UtiMihaKin is set to 0.
                    .AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.ReMake
                    '-- 消費税等も算出額の一部となっている
                    .GokeiKin_for_KesaiYoteiData = m_nHaifuTotal_Kanzei + m_nHaifuTotal_Keihi + m_nHaifuTotal_Sonota + txtZei.Value + txtZei2.Value + txtZei3.Value

                    '-- 決済残額（一般統計）は計上済み額は関係ない
                    .UtiKaikKin_for_KesaiYoteiData = .GokeiKin_for_KesaiYoteiData
                    .UtiMihaKin_for_KesaiYoteiData = 0

                    .KaisyuMstRec.Initialize()
                    '-- 都度締めで計上済みの場合、決済予定データを作成
                    ret = m_clsKaisyu.GetOneKaisyu(m_sKaisyuCd, _
                                                   m_SirNew.GokeiKin_for_KesaiYoteiData, _
                                                   m_SirNew.KaisyuMstRec, sErrMsg)
                    If ret <> 0 Then
                        If ret = 15 Then
                            sErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf & _
                                      "都度締切の決済予定データを作成できません。" & vbCrLf & _
                                      "（回収方法コード[" & m_sKaisyuCd & "]　" & _
                                       "対象金額[" & m_SirNew.GokeiKin_for_KesaiYoteiData & "]" & "）" & vbCrLf
                            sErrMsg &= vbCrLf & _
                                       "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf & _
                                       "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf & _
                                       "範囲内になるデータが登録されているか確認して下さい。"
                        End If
                        Exit Try
                    End If
                End With
            Else
                '-- 作成しないことの確認
                With m_SirNew
                    ' Clearing also zeroes both Uti amounts, so no value from a previous run
                    ' reaches the worker.
                    .AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.DeleteOnly
                    .GokeiKin_for_KesaiYoteiData = 0
                    .UtiKaikKin_for_KesaiYoteiData = 0
                    .UtiMihaKin_for_KesaiYoteiData = 0
                    .KaisyuMstRec.Initialize()
                End With
            End If

            '-- 支払締日当日以降の操作
            If Trim(m_Sihsk.SHA_SIM_YMD) <> "" Then
                ' The first pass compares the m_Sihsk date with the stored closing date of the
                ' record being edited, read from m_SirOld rather than the screen.
                Dim wSimeYMD_sir As String = Com06_99toDD(m_Sihsk.SHA_SIM_YMD) '-- 支払見通しの支払締年月日
                Dim wSimeYMD_old As String = Com06_99toDD(m_SirOld.SIME_YMD)   '-- 仕入ヘッダの締年月日（旧データ）
                Dim wSimeYMD_old_disp As String = Com06.ToYMDFormat(wSimeYMD_old, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                Dim wSimeYMD_new As String = txtSimeYmd.Text                        '-- 仕入ヘッダの締年月日
                Dim wSimeYMD_new_disp As String = txtSimeYmd.DisplayText    '-- 仕入ヘッダの締年月日（画面表示）

                '-- 文字列の比較
                Select Case wSimeYMD_sir
                    ' In this pass, with Ari, an equal date or a later m_Sihsk date appends a
                    ' warning. Without Ari this pass adds nothing and never stops the update,
                    ' unlike the insert.
                    Case Is >= wSimeYMD_old
                        If wSimeYMD_sir = wSimeYMD_old Then
                            If m_Sihsk.SHA_FL = FKDef.genmShaFl.Sumi Then
                                If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                    '-- OKの場合
                                    If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                        sMsg &= wSimeYMD_old_disp & "の支払締切済みです。" & vbCrLf
                                        sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_old_disp & "の支払締切処理を行って下さい。）" & vbCrLf
                                    Else
                                        sMsg &= wSimeYMD_old_disp & "の支払締切済み、支払書発行済みです。" & vbCrLf
                                        sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_old_disp & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf
                                    End If
                                End If
                            Else
                                If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                    If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                        sMsg &= wSimeYMD_old_disp & "の支払締切済みです。" & vbCrLf
                                        sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_old_disp & "の支払締切処理を行って下さい。）" & vbCrLf
                                    Else
                                        sMsg &= wSimeYMD_old_disp & "の支払締切済み、支払書未発行です。" & vbCrLf
                                        sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_old_disp & "の支払締切処理を行って下さい。）" & vbCrLf
                                    End If
                                End If
                            End If
                        Else
                            If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                    sMsg &= wSimeYMD_old_disp & "の支払締切済みです。" & vbCrLf
                                    sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_old_disp & "の支払締切処理を行って下さい。）" & vbCrLf
                                Else
                                    sMsg &= wSimeYMD_old_disp & "の支払締切済みです。" & vbCrLf
                                    sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_old_disp & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf
                                End If

                            End If
                        End If
                End Select

                ' The second pass runs only when the closing date was changed on screen, and
                ' applies the insert's rules to the new date: with Ari it warns, and without Ari
                ' any matching case sets sErrMsg and exits. Example: if the stored and new dates
                ' are equal, only the first pass can add text.
                If wSimeYMD_old <> wSimeYMD_new Then
                    Select Case wSimeYMD_sir
                        Case Is >= wSimeYMD_new
                            If wSimeYMD_sir = wSimeYMD_new Then
                                If m_Sihsk.SHA_FL = FKDef.genmShaFl.Sumi Then
                                    If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                        '-- OKの場合
                                        If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                            sMsg &= wSimeYMD_new_disp & "の支払締切済みです。" & vbCrLf
                                            sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_new_disp & "の支払締切処理を行って下さい。）" & vbCrLf
                                        Else
                                            sMsg &= wSimeYMD_new_disp & "の支払締切済み、支払書発行済みです。" & vbCrLf
                                            sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_new_disp & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf
                                        End If
                                    Else
                                        If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                            sErrMsg = wSimeYMD_new_disp & "の支払締切済みです。" & vbCrLf
                                            sErrMsg &= "修正できません。"
                                        Else
                                            sErrMsg = wSimeYMD_new_disp & "の支払締切済み、支払書発行済みです。" & vbCrLf
                                            sErrMsg &= "修正できません。"
                                        End If
                                        Exit Try
                                    End If
                                Else
                                    If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                        '-- OKの場合
                                        If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                            sMsg &= wSimeYMD_new_disp & "の支払締切済みです。" & vbCrLf
                                            sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_new_disp & "の支払締切処理を行って下さい。）" & vbCrLf
                                        Else
                                            sMsg &= wSimeYMD_new_disp & "の支払締切済み、支払書未発行です。" & vbCrLf
                                            sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_new_disp & "の支払締切処理を行って下さい。）" & vbCrLf
                                        End If
                                    Else
                                        If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                            sErrMsg = wSimeYMD_new_disp & "の支払締切済みですので修正できません。"
                                        Else
                                            sErrMsg = wSimeYMD_new_disp & "の支払締切済みですので修正できません。" & vbCrLf
                                            sErrMsg &= "支払書は未発行です。"
                                        End If
                                        Exit Try
                                    End If
                                End If
                            Else
                                If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                    If m_Sihsk.CHU_PRN_FL = FKDef.genmChuPrnFL.Nasi Then
                                        sMsg &= wSimeYMD_new_disp & "の支払締切済みです。" & vbCrLf
                                        sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_new_disp & "の支払締切処理を行って下さい。）" & vbCrLf
                                    Else
                                        sMsg &= wSimeYMD_new_disp & "の支払締切済みです。" & vbCrLf
                                        sMsg &= "（[はい]を押下した場合は、再度" & wSimeYMD_new_disp & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf
                                    End If
                                Else
                                    sErrMsg = wSimeYMD_new_disp & "の支払締切済みです。" & vbCrLf
                                    sErrMsg &= "修正できません。"
                                    Exit Try
                                End If
                            End If
                    End Select

                    If sMsg <> "" Then
                        ' The date-change sentence is put in front of everything collected so far,
                        ' including warnings from the first pass on the stored date, and only when
                        ' some warning exists.
                        sMsg = "支払締日を" & wSimeYMD_old_disp & "から" & wSimeYMD_new_disp & "へ変更しようとしています。" & vbCrLf & sMsg
                    End If
                End If
            End If

            '-- 支払締日に関するメッセージがある場合、１行空け
            If sMsg <> "" Then
                sMsg &= vbCrLf
            End If

            ' A record whose TENSO_FL is Sumi always adds this notice, whatever the closing-date
            ' result. gunyAKAKUROTENKI_KBN only picks the follow-up sentence, and the trailing
            ' blank line separates the notice from the closing question.
            If m_SirOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                sMsg &= "転記済みのデータを更新しようとしています。" & vbCrLf
                If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    sMsg &= "（[はい]を選択した場合は修正前赤伝と修正後黒伝を発行します。）" & vbCrLf
                Else
                    sMsg &= "（[はい]を選択した場合は会計データの修正もして下さい。）" & vbCrLf
                End If
                sMsg &= vbCrLf
            End If

            '-- メッセージ
            If sMsg <> "" Then
                ' Declining uses Exit Try. The Finally then reports a failed DataUpdate result
                ' with an empty sErrMsg, the same outcome as the insert's Exit Sub path.
                If MessageBox.Show(sMsg & "この内容で更新してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    '-- 処理続行
                Else
                    Exit Try
                End If
            End If

            '-- バックグラウンドで更新処理
            With m_BgKousin
                ' Same hand-off as the insert, marked DataUpdate and stamped with the server time
                ' before the worker starts.
                .Initialize()
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()

            bgwKousin.RunWorkerAsync()
            btnReset = True
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod().Name
        Finally
            ' Same failure report as the insert, tagged DataUpdate and carrying whatever focus
            ' target ErrCheck_2 set.
            If btnReset = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = sErrMsg
                    .FocusRow = nErrFocusRow
                    .FocusCol = nErrFocusCol
                    .FocusCtl = ctlErr
                End With
                SubAfterKousinBtn()
            End If
        End Try

    End Sub
#End Region

End Class
