' Screen logic for a voucher that spreads import or export costs over a linked purchase or sales
' voucher, moving through first-stage and second-stage modes for adding, editing and deleting.
' Leaving a second stage clears the entry state and returns to the matching first stage. Loading a
' voucher fills the header and parallel per-row control lists, and switches labels, the customs
' column and label layout by voucher type. Checking the first add stage validates the voucher
' number and supplier and copies the supplier's cash/credit flag into m_Target, which the loading
' step later displays. Each routine catches its own exceptions and turns them into a message
' naming the type and method, and the functions return 0 on success and -255 otherwise.
Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Puts the form back to a blank entry state: unlocks header input, clears Modified flags on
    ''' the key, header and total panels, drops any cell editor, empties the grid and zeroes every
    ''' running total and allocation gap. Errors are shown in a message box here and are not passed
    ''' to the caller.
    ''' </summary>
    Private Sub HensuuClear_On_DataInput()
        ' データ入力に関わる変数の初期化

        Dim sErrMsg As String = ""

        Try
            'ヘッダー入力項目のロック解除
            SetChildCtrlEnabled(pnlHd, True)
            ChangeEnabled_Panel(pnlGenkakeFl, True)

            ' 各コントロールのModified初期化
            InitChildCtrlModified(New Control() {pnlKey, pnlHd, pnlBd_Total})

            ' その他の変数初期化
            m_curRow = -1
            m_curCol = -1
            ' The editor is hidden before its reference is dropped; once the reference is gone it
            ' could no longer be hidden.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            ' SPREAD行クリア
            spd1_Main.RowCount = 0

            m_GamenKyoka.Initialize()
            m_SirNew.Initialize()

            m_nKeihiGokei = 0
            m_nJurTotal = 0
            m_nKinTotal = 0
            m_nHaifuTotal_Kanzei = 0
            m_nHaifuTotal_Keihi = 0
            m_nHaifuTotal_Sonota = 0
            m_nHaifuGap_Kanzei = 0
            m_nHaifuGap_Keihi = 0
            m_nHaifuGap_Sonota = 0

        Catch ex As Exception
            ' Frame 0 of a trace built here is this method, so the message ends with this class
            ' and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ' メッセージ
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' sErrMsg stays empty unless the Catch ran, so the message box appears only on
            ' failure.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The Syu setting adds the weekday to both dates, for example "yyyy/MM/dd(ddd)" instead of
    ''' "yyyy/MM/dd"; both lists are cleared first because AddRange appends to the existing formats.
    ''' </summary>
    Private Sub SetHdDateDisplayFormat(PI_SimeType As FKDef.genmSimeType)
        '伝票日付/締年月日の表示書式

        txtDenYmd.DisplayFields.Clear()
        txtSimeYmd.DisplayFields.Clear()

        If PI_SimeType = FKDef.genmSimeType.Syu Then
            '集計する
            txtDenYmd.DisplayFields.AddRange("yyyy/MM/dd(ddd)")
            txtSimeYmd.DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        Else
            '集計しない
            txtDenYmd.DisplayFields.AddRange("yyyy/MM/dd")
            txtSimeYmd.DisplayFields.AddRange("yyyy/MM/dd")
        End If
    End Sub

    ''' <summary>
    ''' Steps back one stage: Add_2 goes to Add_1, Edit_2 to Edit_1 and Delete_2 to Delete_1; other
    ''' modes change nothing. An enabled F5 button is taken as unsaved input, and add or edit then
    ''' asks the user before discarding it.
    ''' </summary>
    Private Sub SubModeInit()
        ' 登録・更新前の状態にする

        Dim sErrMsg As String = ""
        Dim ctlNextFocus As Control = Nothing

        Try
            Select Case m_Mode
                Case MyMode.Add_2
                    ' 新規登録画面 → 発行処理指定画面

                    If btnF5.Enabled Then
                        ' 未登録データの入力中
                        If MessageBox.Show("入力内容を破棄し、仕入先指定へ戻ります。よろしいですか？", _
                                           C_GAMEN_NAME, _
                                           MessageBoxButtons.YesNo, _
                                           MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            ' Exit Sub inside Try still runs Finally; ctlNextFocus is still
                            ' Nothing there, so focus goes through SetFocusToNextControl on pnlHd.
                            Exit Sub
                        End If
                    End If

                    SubChangeMode(MyMode.Add_1)
                    ' With hand-entered numbering (Nyuryoku) the voucher number is the first field
                    ' to fill again; otherwise the supplier code is.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        ctlNextFocus = txtDenNo
                    Else
                        ctlNextFocus = txtSirskCd
                    End If


                Case MyMode.Edit_2
                    ' 更新登録画面 → 発行処理指定画面

                    If btnF5.Enabled Then
                        ' 未登録データの入力中
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", _
                                           C_GAMEN_NAME, _
                                           MessageBoxButtons.YesNo, _
                                           MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If

                    SubChangeMode(MyMode.Edit_1)
                    ctlNextFocus = txtDenNo


                ' Delete asks no question, because nothing has been typed in that mode.
                Case MyMode.Delete_2
                    ' 削除登録画面 → 発行処理指定画面

                    SubChangeMode(MyMode.Delete_1)
                    ctlNextFocus = txtDenNo

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ' メッセージ
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally

            Try
                ' The chosen control gets focus only when it is enabled; otherwise the generic
                ' helper picks a control in pnlHd.
                If ctlNextFocus IsNot Nothing AndAlso ctlNextFocus.Enabled = True Then

                    ctlNextFocus.Focus()
                Else
                    SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If

                ctlNextFocus = Nothing

            Catch ex As Exception
                '念のために対応しておく

            End Try

            ' Focus errors are swallowed above so that this message about the main failure is
            ' still shown.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Fills the header, the per-row item controls and the tax rows from a loaded header and its Bd
    ''' lines. It returns 0 when everything is filled, and -255 after a failed staff lookup or an
    ''' exception, with PO_ErrMsg set only for the exception.
    ''' </summary>
    Private Function SetHd_FromStruct(ByRef PI_HdNew As CLS_D31_Sir.gtypSirHd, _
                                      ByRef PO_ErrMsg As String) As Integer
        'DB取得内容をヘッダ部画面表示
        '   引数：  PI_HdNew    DB取得したヘッダ情報
        '           PO_ErrMsg   エラーMSG 
        '   戻値：  0           OK
        '          -1           キャンセル or エラー

        Dim nRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Import-cost vouchers show purchase-side captions, enable the customs choice on every
            ' row and show the customs allocation column and its total and gap labels. Other
            ' vouchers use sales-side captions and hide all of these.
            If PI_HdNew.SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ImportCost Then
                lblHaifuDenNo_Title.Text = "配賦先 仕入伝票No"
                lblKeihiHIn_Title.Text = "輸入経費指定"
                txtSirDenNo.Text = PI_HdNew.SIR_DEN_NO
                txtSirDenNo.Modified = False

                For i As Integer = 0 To m_Ctrl_RadioKanzeiList.Count - 1
                    m_Ctrl_RadioKanzeiList(i).Enabled = True
                    m_Ctrl_RadioKanzeiList(i).BackColor = Color.Transparent
                Next

                ' Column labels and the customs (関税) column switch between purchase and
                ' sales meaning. The columns are found through m_SpdInfo, not by fixed index.
                spd1.ActiveSheet.Columns(m_SpdInfo.Fld(fldId.SUR).Retu).Label = "仕入数量"
                spd1.ActiveSheet.Columns(m_SpdInfo.Fld(fldId.JUR).Retu).Label = "仕入重量"
                spd1.ActiveSheet.Columns(m_SpdInfo.Fld(fldId.KIN).Retu).Label = "仕入金額"
                spd1.ActiveSheet.Columns(m_SpdInfo.Fld(fldId.HAIFU_KIN_KANZEI).Retu).Visible = True
                lblHaifuGokei_Kanzei.Visible = True
                lblHaifuGap_Kanzei.Visible = True

                ' Equal Left positions mean an export voucher collapsed the layout earlier; Keihi
                ' and Sonota each move right by the customs label width plus 2. Example: Kanzei at
                ' 100 with width 80 and Keihi at 100 moves Keihi to 182. The check stops a second
                ' import load from shifting them again.
                If lblHaifuGokei_Kanzei.Left = lblHaifuGokei_Keihi.Left Then
                    lblHaifuGokei_Sonota.Left += lblHaifuGokei_Kanzei.Width + 2
                    lblHaifuGap_Sonota.Left = lblHaifuGokei_Sonota.Left
                    lblHaifuGokei_Keihi.Left += lblHaifuGokei_Kanzei.Width + 2
                    lblHaifuGap_Keihi.Left = lblHaifuGokei_Keihi.Left
                End If

            Else
                lblHaifuDenNo_Title.Text = "配賦先 売上伝票No"
                lblKeihiHIn_Title.Text = "輸出経費指定"
                txtSirDenNo.Text = PI_HdNew.SIR_DEN_NO
                txtSirDenNo.Modified = False

                '関税ラジオボタンを外す
                For i As Integer = 0 To m_Ctrl_RadioKanzeiList.Count - 1
                    ' A row whose customs choice is checked gets 諸経費 checked at the same index,
                    ' because the customs button becomes disabled.
                    If m_Ctrl_RadioKanzeiList(i).Checked Then
                        m_Ctrl_RadioSyokeihiList(i).Checked = True ' 関税ラジオボタンは無効なので
                    End If

                    m_Ctrl_RadioKanzeiList(i).Enabled = False
                    m_Ctrl_RadioKanzeiList(i).BackColor = CtlDef.lockedBackColor
                Next

                spd1.ActiveSheet.Columns(m_SpdInfo.Fld(fldId.SUR).Retu).Label = "売上数量"
                spd1.ActiveSheet.Columns(m_SpdInfo.Fld(fldId.JUR).Retu).Label = "売上重量"
                spd1.ActiveSheet.Columns(m_SpdInfo.Fld(fldId.KIN).Retu).Label = "売上金額"
                spd1.ActiveSheet.Columns(m_SpdInfo.Fld(fldId.HAIFU_KIN_KANZEI).Retu).Visible = False
                lblHaifuGokei_Kanzei.Visible = False
                lblHaifuGap_Kanzei.Visible = False
                ' 関税がない場合はその他～を上の段にあげる
                lblHaifuGokei_Keihi.Left = lblHaifuGokei_Kanzei.Left
                lblHaifuGap_Keihi.Left = lblHaifuGokei_Keihi.Left

                lblHaifuGokei_Sonota.Left = lblHaifuGokei_Keihi.Left + lblHaifuGokei_Keihi.Width + 2
                lblHaifuGap_Sonota.Left = lblHaifuGokei_Sonota.Left
            End If


            chkKeijoFl.Checked = CBool(PI_HdNew.KEIJO_FL)                  '計上希望
            txtDenYmd.Text = PI_HdNew.DEN_YMD                           '伝票日付
            txtDenYmd.Modified = False
            txtSimeYmd.Text = Com06.Com06_99toDD(PI_HdNew.SIME_YMD)    '集計年月
            txtSimeYmd.Modified = False

            ' マスタから担当を取得
            If FK02.FK02_Search_Tanto(PI_HdNew.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                Return nRet
            End If
            ' The found staff record is read from FK02.gusrFK02_Tanto, which the search call above
            ' has just filled.
            m_Tanto = FK02.gusrFK02_Tanto
            txtTanCd.Text = m_Tanto.TAN_CD.Trim()
            txtTanCd.Modified = False
            lblTanRm.Text = m_Tanto.TAN_RM.Trim()                   '担当名
            lblJigyouRm.Text = m_Tanto.JIGYOU_RM                    '事業所名

            txtTekiCd.Text = PI_HdNew.TEKI_CD : txtTekiCd.Modified = False
            txtTekiNm1.Text = PI_HdNew.TEKI_NM1

            ' 現金系取引区分
            txtTekiNm2.Text = PI_HdNew.TEKI_NM2

            ' The cash/credit choice comes from m_Target, not from PI_HdNew; ErrCheck_Add_1 fills
            ' it from the supplier master.
            SetRadGenkakeFl(m_Target.GENKAKE_FL)

            'メモ有無
            m_Target.MEMO = PI_HdNew.MEMO
            ' The memo button shows whether the trimmed memo has text. The label shows the memo on
            ' one line, with CR and LF each replaced by a space, so a CRLF becomes two spaces.
            If m_Target.MEMO.Trim() = "" Then
                btnMemo.Text = "メモ 無"
                btnMemo.BackColor = CtlDef.btnColorMemoOff
            Else
                btnMemo.Text = "メモ 有"
                btnMemo.BackColor = CtlDef.btnColorMemoOn
            End If
            lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

            ' Import vouchers link to a purchase voucher number and others to a sales voucher
            ' number; a stored 0 is shown as a blank box.
            If PI_HdNew.SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ImportCost Then
                radHaifu_Sir.Checked = True
                If PI_HdNew.SIR_DEN_NO = 0 Then
                    txtSirDenNo.Text = ""
                Else
                    txtSirDenNo.Text = PI_HdNew.SIR_DEN_NO
                End If
                txtSirDenNo.Modified = False
            Else
                radHaifu_Uri.Checked = True
                If PI_HdNew.URI_DEN_NO = 0 Then
                    txtSirDenNo.Text = ""
                Else
                    txtSirDenNo.Text = PI_HdNew.URI_DEN_NO
                End If

                txtSirDenNo.Modified = False

            End If


            ' 明細クリア
            For i As Integer = 0 To m_Ctrl_HinCdList.Count - 1
                m_Ctrl_HinCdList(i).Text = ""
                m_Ctrl_HinCdList(i).Modified = False
                m_Ctrl_HinNm1List(i).Text = ""
                m_Ctrl_HinNm1List(i).ReadOnly = True
                m_Ctrl_HinNm1List(i).TabStop = False
                m_Ctrl_HinNm1List(i).Modified = False
                m_Ctrl_KikakuList(i).Text = ""
                m_Ctrl_KikakuList(i).ReadOnly = True
                m_Ctrl_KikakuList(i).TabStop = False
                m_Ctrl_KikakuList(i).Modified = False

                m_Ctrl_KinList(i).Value = 0
                m_Ctrl_KinList(i).ReadOnly = True
                m_Ctrl_KinList(i).TabStop = False
                m_Ctrl_KinList(i).Modified = False

                If PI_HdNew.SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ImportCost Then
                    m_Ctrl_RadioKanzeiList(i).Checked = True
                Else
                    m_Ctrl_RadioSyokeihiList(i).Checked = True
                End If

            Next

            lblKeihiKanzei.Text = "0"
            lblKeihiSyokeihi.Text = "0"
            lblKeihiSonota.Text = "0"
            lblKeihiGokei.Text = "0"

            ' Each tax row starts at 0 with the tax code found for "Q2" in m_KazeiSir.
            For i As Integer = 0 To m_Ctrl_ZeiKinList.Count - 1
                m_Ctrl_ZeiKinList(i).Value = 0
                m_Ctrl_ZeiKinList(i).Modified = False

                '税区分初期表示はQ2
                m_Ctrl_KazeiKbnList(i).SelectedIndex = FK07.FK07_GetKazeiIdx(m_KazeiSir, "Q2")

                m_Ctrl_KazeiKbnList(i).Modified = False
            Next

            If PI_HdNew.Bd.Count > 0 Then
                Dim j As Integer = 0
                Dim k As Integer = 0

                For i As Integer = 0 To PI_HdNew.Bd.Count - 1
                    If PI_HdNew.Bd(i).LINE_NO < FK01.gunyTAX_LAST_LINE_NO Then

                        m_Ctrl_HinCdList(j).Text = PI_HdNew.Bd(i).HIN_CD
                        m_Ctrl_HinCdList(j).Modified = False
                        m_Ctrl_HinNm1List(j).Text = PI_HdNew.Bd(i).HIN_NM1
                        m_Ctrl_HinNm1List(j).Modified = False
                        ' Only rows that received a Bd line become editable and reachable by Tab.
                        m_Ctrl_HinNm1List(j).ReadOnly = False
                        m_Ctrl_HinNm1List(j).TabStop = True

                        m_Ctrl_KikakuList(j).Text = PI_HdNew.Bd(i).KIKAKU
                        m_Ctrl_KikakuList(j).Modified = False
                        m_Ctrl_KikakuList(j).ReadOnly = False
                        m_Ctrl_KikakuList(j).TabStop = True

                        m_Ctrl_KinList(j).Value = PI_HdNew.Bd(i).KIN
                        m_Ctrl_KinList(j).Modified = False
                        m_Ctrl_KinList(j).ReadOnly = False
                        m_Ctrl_KinList(j).TabStop = True

                        Select Case PI_HdNew.Bd(i).TRADE_COST_FL
                            Case FKDef.genmTradeCostFl.Kanzei
                                m_Ctrl_RadioKanzeiList(i).Checked = True
                            Case FKDef.genmTradeCostFl.Syokeihi
                                m_Ctrl_RadioSyokeihiList(i).Checked = True
                            Case FKDef.genmTradeCostFl.Sonota
                                m_Ctrl_RadioSonotaList(i).Checked = True
                        End Select

                        j += 1
                    Else
                        m_Ctrl_ZeiKinList(k).Value = PI_HdNew.Bd(i).KIN
                        m_Ctrl_ZeiKinList(k).Modified = False

                        m_Ctrl_KazeiKbnList(k).SelectedIndex = FK07.FK07_GetKazeiIdx(m_KazeiSir, PI_HdNew.Bd(i).KAZEI_CD)

                        m_Ctrl_KazeiKbnList(k).Modified = False

                        k += 1
                    End If
                Next

            End If

            ' nRet becomes 0 only after every step has finished, so any early Return or exception
            ' leaves -255.
            nRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' メッセージ
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
        Return nRet
    End Function
    ''' <summary>
    ''' Checks the first add stage before moving on. It returns 0 when the input is accepted, or
    ''' -255 with the control to focus and, where one is known, a message.
    ''' </summary>
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Control, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' エラーチェック

        Dim nRet As Integer = -255
        Dim nResult As Integer

        Dim lstSir As New List(Of CLS_D31_Sir.gtypSirHd)

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' 運用情報を取得（確定日取得)
            Call FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)

            ' The voucher number is checked only under hand-entered numbering; with any other
            ' numbering the checks go straight to the supplier.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then

                ' 伝票No
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    Return nRet
                End If

                ' 999999999 is rejected because, as the message says, the system uses that number
                ' for consumption-tax vouchers.
                If CInt(txtDenNo.Text) = 999999999 Then
                    PO_FocusCtl = txtDenNo
                    PO_ErrMsg = "入力された伝票Noは、消費税伝票の伝票Noとしてシステムで使用されています。" & vbCrLf & _
                                "他の番号を入力して下さい。"
                    Return nRet
                End If

                ' From and To are both set to the entered number, so the search matches that
                ' voucher number alone. Result 15 (none found) passes; 0 (already exists) asks the
                ' user, with No as the default button; any other result fails with the search's
                ' message.
                With m_clsSir.m_Joken
                    .Initialize()                               '初期化
                    .DenNo_Fr = txtDenNo.Text
                    .DenNo_To = txtDenNo.Text

                    nResult = m_clsSir.GetDenpyoLst(lstSir, PO_ErrMsg, True)    '該当レコードなし以外はErrorにする
                    Select Case nResult
                        Case 15
                            ' 該当なし
                        Case 0
                            If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf & _
                                               "この伝票Noで新規伝票の作成を続行しますか？", _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                ' 仕入先のチェックへ進む
                            Else
                                ' 伝票No入力にもどる
                                PO_FocusCtl = txtDenNo
                                Return nRet
                            End If

                        Case Else
                            Return nRet
                    End Select
                End With
            End If

            If txtSirskCd.Text = "" Then
                ' 仕入先コード
                PO_FocusCtl = txtSirskCd
                PO_ErrMsg = "仕入先コードを入力して下さい。"
                Return nRet
            Else
                ' 仕入先（存在チェック）
                nResult = GetSirskStruct(txtSirskCd.Text, "", MstDef.defFindSiyoKbn.SiyoOn)
                If nResult <> 0 Then
                    PO_FocusCtl = txtSirskCd
                    ' Result 15 gets an explicit "not found" message; other nonzero results return
                    ' without setting one here.
                    If nResult = 15 Then
                        PO_ErrMsg = "入力された仕入先コードは存在しません。"
                        Return nRet
                    Else
                        Return nRet
                    End If
                Else
                    With m_Sirsk
                        ' The box is rewritten with the trimmed master code, and Modified is
                        ' cleared so the normalised value does not count as an edit.
                        txtSirskCd.Text = Trim(.CD)
                        txtSirskCd.Modified = False
                    End With

                    ' The supplier's cash/credit flag is stored in m_Target for SetRadGenkakeFl
                    ' when the header is loaded.
                    m_Target.GENKAKE_FL = m_Sirsk.GENKAKE_FL
                End If
            End If
            nRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' メッセージ
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
        Return nRet
    End Function
End Class
