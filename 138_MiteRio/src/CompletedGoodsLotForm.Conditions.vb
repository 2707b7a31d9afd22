' Moves report conditions between the shared condition object MDL_LZ62_Main.m_Joken and this
' form's controls, and checks the user's entries before output. GetSyosaiJoken reads every stored
' condition into the sort combos, total checkboxes, output-item grid and filter boxes. It then
' locks or reveals controls depending on whether a total table is produced. ErrCheck trims
' free-text filters, then checks sort keys, part keys for finished-goods totals, each from/to
' range and the printer. It stops at the first problem after switching to that tab, focusing the
' control and showing a message. Both methods return 0 on success and -255 otherwise, and write
' exception details to PO_ErrMsg.
Option Explicit On

Partial Public Class CompletedGoodsLotForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from m_Joken and returns 0 only when every step completes. Any exception
    ''' leaves -255 and puts the message with class and method name in PO_ErrMsg, for example when
    ''' Hyoji_2 is shorter than Hyoji_1 on a two-line layout. The page-row box shows one less than
    ''' the stored count: a stored 51 displays 50.
    ''' </summary>
    Private Function GetSyosaiJoken(ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer = -255

        Try

            ' joken is the shared m_Joken object. This method only reads from it and never writes
            ' back.
            Dim joken As ProductionDetailReport.Joken = MDL_LZ62_Main.m_Joken

            'ならび順
            FK04.FK04_GetComboSelectIndex(cboKey1, joken.Key(1), True, 0, 0)
            FK04.FK04_GetComboSelectIndex(cboKey2, joken.Key(2), True, 0, 0)
            FK04.FK04_GetComboSelectIndex(cboKey3, joken.Key(3), True, 0, 0)

            '合計
            chkGokeiOn1.Checked = joken.GokeiOn(1)
            chkGokeiOn2.Checked = joken.GokeiOn(2)
            chkGokeiOn3.Checked = joken.GokeiOn(3)

            ' The label is built from two fields. SyukeiGokei True with Kansei gives "合計表(完成品)",
            ' and with Buhin gives "合計表(部品)". Any other type leaves plain "合計表". False gives "明細表"
            ' whatever the type.
            If joken.SyukeiGokei = True Then
                lblSyukeiType.Text = "合計表"
                Select Case joken.GokeiType
                    Case ProductionDetailReport.enmGokeiType.Kansei
                        lblSyukeiType.Text &= "(完成品)"
                    Case ProductionDetailReport.enmGokeiType.Buhin
                        lblSyukeiType.Text &= "(部品)"
                End Select
            Else
                lblSyukeiType.Text = "明細表"
            End If

            ' The label holds the enum's numeric value as text, not a display name.
            lblGokeiType.Text = CInt(joken.GokeiType).ToString

            ' Only a LineCount of exactly 1 counts as single-line. Every other value, including 0,
            ' shows the two-line label.
            If joken.LineCount = 1 Then
                lblLineCount.Text = "１行形式"
            Else
                lblLineCount.Text = "２行形式"
            End If

            '明細メモを印字する
            chkMeisaiMemoOn.Checked = joken.MeisaiMemo

            ' Index 0 of GokeiOn is the grand total, while indexes 1 to 3 match the three sort
            ' keys loaded above.
            chkSouGokeiOn.Checked = joken.GokeiOn(0)


            'Spread内容変更
            spdOutputItem.ActiveSheetIndex = joken.LineCount - 1

            ' The active sheet is LineCount - 1, so sheet 0 is for one line and sheet 1 for two.
            ' Its columns are rebuilt from nothing so none from an earlier load remain.
            With spdOutputItem.ActiveSheet
                .Columns.Clear()
                ' Add is skipped for an empty list. The sheet is then left with no columns, and
                ' both loops below do nothing.
                If joken.Hyoji_1.Count > 0 Then
                    .Columns.Add(0, joken.Hyoji_1.Count)
                End If

                ' Row 0 comes from Hyoji_1 and row 1 from Hyoji_2 at the same position, but only
                ' for two lines. Tag keeps the ID and Text shows the name. Hyoji_2 must have at
                ' least as many entries as Hyoji_1.
                For i As Integer = 0 To joken.Hyoji_1.Count - 1
                    .Cells(0, i).Tag = joken.Hyoji_1(i).ID
                    .Cells(0, i).Text = joken.Hyoji_1(i).JpnNm

                    If joken.LineCount = 2 Then
                        .Cells(1, i).Tag = joken.Hyoji_2(i).ID
                        .Cells(1, i).Text = joken.Hyoji_2(i).JpnNm
                    End If
                Next

                ' Widths are fitted after the texts are placed, because preferred width depends on
                ' cell content. Doing this earlier would size empty columns.
                For i As Integer = 0 To .ColumnCount - 1
                    .Columns(i).Width = .Columns(i).GetPreferredWidth
                Next
            End With


            '書式セット
            '生産管理ナンバー範囲
            txtDenNoFr.Text = joken.DenNoFr
            txtDenNoTo.Text = joken.DenNoTo

            '完成品
            txtKanseiHinCd.Text = joken.KanseiHinCd
            txtKanseiHinCd.CdCheck()
            txtKanseiHinmei.Text = joken.KanseiHinmei_Like
            txtKanseiKikaku.Text = joken.KanseiHinNm2_Like

            txtLotNo.Text = joken.LotNo
            txtLotRenbanFr.Text = joken.LotRenbanFr
            txtLotRenbanTo.Text = joken.LotRenbanTo

            txtSellbyYmdFr.Text = joken.SellByYmdFr
            txtSellByYmdTo.Text = joken.SellByYmdTo

            FK04.FK04_GetComboSelectIndex(cboJigyou, joken.JigyouCd, True, 0, 0)

            txtBukaCd.Text = joken.BukaCd
            txtBukaCd.CdCheck()

            txtTanCd.Text = joken.TanCd
            txtTanCd.CdCheck()

            txtKanseiSouko.Text = joken.KanseiSoukoCd
            txtKanseiSouko.CdCheck()


            '生産管理メモ（完成品）
            txtMemo.Text = joken.Memo_Like

            '完成品数量範囲
            If Trim(joken.KanseiSurFr) = "" Then
                ' A stored value that is empty or only half-width spaces is shown as empty text
                ' rather than spaces. The same pattern repeats for every numeric range below.
                ' ErrCheck treats empty text as an open bound.
                txtKanseiSurFr.Text = ""
            Else
                txtKanseiSurFr.Text = joken.KanseiSurFr
            End If

            If Trim(joken.KanseiSurTo) = "" Then
                txtKanseiSurTo.Text = ""
            Else
                txtKanseiSurTo.Text = joken.KanseiSurTo
            End If

            '受入単価範囲
            If Trim(joken.UkeTankaFr) = "" Then
                txtUkeTankaFr.Text = ""
            Else
                txtUkeTankaFr.Text = joken.UkeTankaFr
            End If

            If Trim(joken.UkeTankaTo) = "" Then
                txtUkeTankaTo.Text = ""
            Else
                txtUkeTankaTo.Text = joken.UkeTankaTo
            End If

            '受入金額範囲
            If Trim(joken.UkeKinFr) = "" Then
                txtUkeKinFr.Text = ""
            Else
                txtUkeKinFr.Text = joken.UkeKinFr
            End If

            If Trim(joken.UkeKinTo) = "" Then
                txtUkeKinTo.Text = ""
            Else
                txtUkeKinTo.Text = joken.UkeKinTo
            End If


            '入力者
            txtInpman.Text = joken.InpmanCd
            txtInpman.CdCheck()

            '更新日
            txtChgYmdFr.Text = joken.ChgYmdFr
            txtChgYmdTo.Text = joken.ChgYmdTo


            FK04.FK04_GetComboSelectIndex(cboDenkuRm, joken.DenkuCd, True, 0, 0)

            '倉庫コード
            txtSoukoCd.Text = joken.SoukoCd
            txtSoukoCd.CdCheck()

            '品コード
            txtHinCd.Text = joken.HinCd
            txtHinCd.CdCheck()

            '品名
            txtHinmei.Text = joken.Hinmei_Like

            '機種区分
            txtKikaku.Text = joken.HinNm2_Like

            'LOT条件
            txtLotNo_FM.Text = joken.LotNo_FM
            txtLotRenbanFr_FM.Text = joken.LotRenbanFr_FM
            txtLotRenbanTo_FM.Text = joken.LotRenbanTo_FM

            '賞味期限
            txtSellbyYmdFr_FM.Text = joken.SellByYmdFr_FM
            txtSellbyYmdTo_FM.Text = joken.SellByYmdTo_FM

            '品種（原料）
            FK04.FK04_GetComboSelectIndex(cboHinSyuRm, joken.HinSyuCd, True, -1, 0)

            '構成数量範囲
            If Trim(joken.KouseiSurFr) = "" Then
                txtKouseiSurFr.Text = ""
            Else
                txtKouseiSurFr.Text = joken.KouseiSurFr
            End If


            If Trim(joken.KouseiSurTo) = "" Then
                txtKouseiSurTo.Text = ""
            Else
                txtKouseiSurTo.Text = joken.KouseiSurTo
            End If

            '所要数量範囲
            If Trim(joken.SurFr) = "" Then
                txtSurFr.Text = ""
            Else
                txtSurFr.Text = joken.SurFr
            End If


            If Trim(joken.SurTo) = "" Then
                txtSurTo.Text = ""
            Else
                txtSurTo.Text = joken.SurTo
            End If

            '単価範囲
            If Trim(joken.TankaFr) = "" Then
                txtTankaFr.Text = ""
            Else
                txtTankaFr.Text = joken.TankaFr
            End If


            If Trim(joken.TankaTo) = "" Then
                txtTankaTo.Text = ""
            Else
                txtTankaTo.Text = joken.TankaTo
            End If


            '金額範囲
            If Trim(joken.KinFr) = "" Then
                txtKinFr.Text = ""
            Else
                txtKinFr.Text = joken.KinFr
            End If


            If Trim(joken.KinTo) = "" Then
                txtKinTo.Text = ""
            Else
                txtKinTo.Text = joken.KinTo
            End If


            'SHIWAKE
            txtBikou.Text = joken.Bikou_Like
            'MARK
            If joken.Mark = "1" Then
                ' "1" selects with-mark and "0" selects without-mark. Any other value, including
                ' empty, selects the all option.
                radMarkAri.Checked = True
            ElseIf joken.Mark = "0" Then
                radMarkNasi.Checked = True
            Else
                radMarkAll.Checked = True
            End If
            '秤量済区分
            txtHinKbn1.Text = joken.HinKbn1
            txtHinKbn2.Text = joken.HinKbn2
            txtHinKbn3.Text = joken.HinKbn3
            txtHinKbn4.Text = joken.HinKbn4
            txtHinKbn5.Text = joken.HinKbn5
            '品分類1-6
            txtHinBnrCd1.Text = joken.HinBnrCd1
            txtHinBnrCd1.CdCheck()
            txtHinBnrCd2.Text = joken.HinBnrCd2
            txtHinBnrCd2.CdCheck()
            txtHinBnrCd3.Text = joken.HinBnrCd3
            txtHinBnrCd3.CdCheck()
            txtHinBnrCd4.Text = joken.HinBnrCd4
            txtHinBnrCd4.CdCheck()
            txtHinBnrCd5.Text = joken.HinBnrCd5
            txtHinBnrCd5.CdCheck()
            txtHinBnrCd6.Text = joken.HinBnrCd6
            txtHinBnrCd6.CdCheck()


            '改ページ
            chkKaiPage.Checked = joken.KaiPage
            'デザインシート名
            txtDesignSheetNm.Text = joken.DesignSheetNm
            '１ページに印字する行数
            txtPageRowCount.Value = joken.PageRowCount - 1
            'データ開始位置
            txtDataStartLine.Value = joken.DataStartLine
            '合計表の時、使用できない項目をロックする

            If joken.SyukeiGokei = True Then
                '項目合計のパネルを最前面にする
                pnlKoumokuGoukei.Dock = DockStyle.Fill
                lblKoumokuGoukei.Dock = DockStyle.Fill
                ' The panel and its label both fill the area. Showing the panel this way puts it
                ' over the options beneath it for total tables.
                pnlKoumokuGoukei.Visible = True

                '合計する場合、以下の項目は使用できない
                chkKaiPage.BackColor = CtlDef.lockedBackColor
                ' This runs after KaiPage was loaded, so for a total table the stored page-break
                ' flag is overridden to unchecked. Moving this block above the load would let it
                ' reappear checked.
                chkKaiPage.Enabled = False
                chkKaiPage.Checked = False

                ' The meisai-off panel appears only for finished-goods totals. Parts totals keep
                ' it hidden.
                If joken.GokeiType = ProductionDetailReport.enmGokeiType.Kansei Then
                    pnlMeisaiOff.Dock = DockStyle.Fill
                    lblMeisaiOff.Dock = DockStyle.Fill
                    pnlMeisaiOff.Visible = True
                Else
                    pnlMeisaiOff.Visible = False
                End If
            Else
                ' For a detail table both panels are hidden and chkKaiPage is re-enabled. Its
                ' checked state stays as loaded from KaiPage.
                pnlKoumokuGoukei.Visible = False
                pnlMeisaiOff.Visible = False
                chkKaiPage.BackColor = System.Drawing.Color.Transparent
                chkKaiPage.Enabled = True
            End If

            ' Reached only when no step above threw.
            ret = 0
        Catch ex As Exception

            ' A StackTrace created here has this method as frame 0, so the message names this
            ' class and GetSyosaiJoken.
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Returns 0 only when every check passes. A failed check shows its own message box and returns
    ''' -255 with PO_ErrMsg left empty. An exception also returns -255 but fills PO_ErrMsg, so the
    ''' caller can tell the two apart by whether the message is empty.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer = -255
        Try
            ' Cleared first so that a failed check leaves it empty.
            PO_ErrMsg = ""

            '半角スペース除去（全角スペースは除去しない）
            txtKanseiHinmei.Text = Trim(txtKanseiHinmei.Text)
            txtKanseiKikaku.Text = Trim(txtKanseiKikaku.Text)
            txtMemo.Text = Trim(txtMemo.Text)
            txtHinmei.Text = Trim(txtHinmei.Text)
            txtKikaku.Text = Trim(txtKikaku.Text)
            txtBikou.Text = Trim(txtBikou.Text)


            ' cboKey2 and cboKey3 index n means the same key as cboKey1 index n-1, because index 0
            ' in those two combos means no key, as the third check shows. For example, cboKey1 at
            ' 2 and cboKey2 at 3 are a duplicate.
            If cboKey1.SelectedIndex = cboKey2.SelectedIndex - 1 Then
                'エラー
                tab1.SelectTab(0)
                Me.ActiveControl = cboKey2
                MessageBox.Show("並べ替えの選択が重複しています。", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            ElseIf cboKey1.SelectedIndex = cboKey3.SelectedIndex - 1 Or (cboKey2.SelectedIndex <> 0 And cboKey2.SelectedIndex = cboKey3.SelectedIndex) Then

                'エラー
                tab1.SelectTab(0)
                ' cboKey2 and cboKey3 are compared directly because they share indexing. The <> 0
                ' guard keeps two unset keys from counting as a duplicate.
                Me.ActiveControl = cboKey3
                MessageBox.Show("並べ替えの選択が重複しています。", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try

            ElseIf cboKey2.SelectedIndex = 0 And cboKey3.SelectedIndex <> 0 Then
                'エラー
                tab1.SelectTab(0)
                ' Reached when sort 2 is unset but sort 3 is set. Focus goes to cboKey2 because
                ' that is the one to fill.
                Me.ActiveControl = cboKey2
                MessageBox.Show("並べ替え３を指定する場合は並べ替え２を指定してください", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            '並べ替えに【部品】が含まれている場合
            If MDL_LZ62_Main.m_Joken.GokeiType = ProductionDetailReport.enmGokeiType.Kansei Then
                ' Applies only when the stored GokeiType is Kansei. It reads m_Joken, not a form
                ' control. The displayed text of each key is compared with "部品" in order, and the
                ' first match reports.
                If cboKey1.SelectedItem.Text = "部品" Then
                    'エラー
                    tab1.SelectTab(0)
                    Me.ActiveControl = cboKey1
                    MessageBox.Show("完成品の合計表を出力する場合、「部品」は選択できません", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                ElseIf cboKey2.SelectedItem.Text = "部品" Then
                    'エラー
                    tab1.SelectTab(0)
                    Me.ActiveControl = cboKey2
                    MessageBox.Show("完成品の合計表を出力する場合、「部品」は選択できません", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                ElseIf cboKey3.SelectedItem.Text = "部品" Then
                    'エラー
                    tab1.SelectTab(0)
                    Me.ActiveControl = cboKey3
                    MessageBox.Show("完成品の合計表を出力する場合、「部品」は選択できません", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '生産管理ナンバー範囲
            If Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) <> "" Then
                ' CInt needs both texts to convert to integers. Text that cannot convert throws
                ' and ends in the Catch with PO_ErrMsg set, instead of a message box.
                If CInt(txtDenNoFr.Text) > CInt(txtDenNoTo.Text) Then
                    'エラー
                    tab1.SelectTab(2)
                    Me.ActiveControl = txtDenNoTo
                    MessageBox.Show("生産Noの範囲指定が不正です", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '完成品数量範囲
            If txtKanseiSurFr.Text <> "" And txtKanseiSurTo.Text <> "" Then
                ' The numeric Values are compared only when both texts are non-empty, so an empty
                ' side is an open bound. Unlike the other ranges, focus goes to the lower bound
                ' here.
                If txtKanseiSurFr.Value.Value > txtKanseiSurTo.Value.Value Then
                    'エラー
                    tab1.SelectTab(2)
                    Me.ActiveControl = txtKanseiSurFr
                    MessageBox.Show("数量の範囲指定が不正です", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '受入単価範囲
            If txtUkeTankaFr.Text <> "" And txtUkeTankaTo.Text <> "" Then
                ' Ranges on the fourth tab switch to index 3 before focusing. The
                ' generation-number, quantity and change-date ranges use index 2.
                If txtUkeTankaFr.Value.Value > txtUkeTankaTo.Value.Value Then
                    'エラー
                    tab1.SelectTab(3)
                    Me.ActiveControl = txtUkeTankaTo
                    MessageBox.Show("受入単価の範囲指定が不正です", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '受入金額範囲
            If txtUkeKinFr.Text <> "" And txtUkeKinTo.Text <> "" Then
                If txtUkeKinFr.Value.Value > txtUkeKinTo.Value.Value Then
                    'エラー
                    tab1.SelectTab(3)
                    Me.ActiveControl = txtUkeKinTo
                    MessageBox.Show("受入金額の範囲指定が不正です", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '更新日範囲
            If Trim(txtChgYmdFr.Text) <> "" And Trim(txtChgYmdTo.Text) <> "" Then
                ' The dates are compared as strings, character by character, not as dates. The
                ' result follows date order only when both texts share the same fixed-width layout
                ' with the largest unit first.
                If txtChgYmdFr.Text > txtChgYmdTo.Text Then
                    'エラー
                    tab1.SelectTab(2)
                    Me.ActiveControl = txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If
            'SellByYmdFr SellByYmdTo 範囲チェック
            If Trim(txtSellbyYmdFr.Text) <> "" And Trim(txtSellByYmdTo.Text) <> "" Then
                ' Same string comparison as the change-date range. Equal bounds pass, because only
                ' a strictly greater lower bound fails.
                If txtSellbyYmdFr.Text > txtSellByYmdTo.Text Then
                    'エラー
                    tab1.SelectTab(3)
                    Me.ActiveControl = txtSellByYmdTo
                    MessageBox.Show("完成品賞味期限の範囲指定が不正です", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '構成数量範囲
            If txtKouseiSurFr.Text <> "" And txtKouseiSurTo.Text <> "" Then
                ' Same pattern as the other numeric ranges: an empty side skips the check, and
                ' focus goes to the upper bound.
                If txtKouseiSurFr.Value.Value > txtKouseiSurTo.Value.Value Then
                    'エラー
                    tab1.SelectTab(3)
                    Me.ActiveControl = txtKouseiSurTo
                    MessageBox.Show("構成数量の範囲指定が不正です", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '所要数量範囲
            If txtSurFr.Text <> "" And txtSurTo.Text <> "" Then
                If txtSurFr.Value.Value > txtSurTo.Value.Value Then
                    'エラー
                    tab1.SelectTab(3)
                    Me.ActiveControl = txtSurTo
                    MessageBox.Show("所要数量の範囲指定が不正です", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '単価範囲
            If txtTankaFr.Text <> "" And txtTankaTo.Text <> "" Then
                If txtTankaFr.Value.Value > txtTankaTo.Value.Value Then
                    'エラー
                    tab1.SelectTab(3)
                    Me.ActiveControl = txtTankaTo
                    MessageBox.Show("単価の範囲指定が不正です", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '金額範囲
            If txtKinFr.Text <> "" And txtKinTo.Text <> "" Then
                If txtKinFr.Value.Value > txtKinTo.Value.Value Then
                    'エラー
                    tab1.SelectTab(3)
                    Me.ActiveControl = txtKinTo
                    MessageBox.Show("金額の範囲指定が不正です", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            'SellByYmdFr_FM SellByYmdTo_FM
            If Trim(txtSellbyYmdFr_FM.Text) <> "" And Trim(txtSellbyYmdTo_FM.Text) <> "" Then
                ' String comparison as above, applied to the material-side expiry range.
                If txtSellbyYmdFr_FM.Text > txtSellbyYmdTo_FM.Text Then
                    'エラー
                    tab1.SelectTab(3)
                    Me.ActiveControl = txtSellbyYmdTo_FM
                    MessageBox.Show("賞味期限の範囲指定が不正です", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            ' Checked last and without switching tabs. It fires only after every earlier check has
            ' passed.
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            ' Set only after all checks have passed, so each Exit Try above leaves -255.
            ret = 0
        Catch ex As Exception

            ' Frame 0 of a StackTrace created here is ErrCheck itself, so the message names this
            ' class and method.
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try
        Return ret
    End Function

End Class
