Option Explicit On

Imports System.Linq
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class LedgerSearchForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' 詳細条件設定
    ''' </summary>
    Private Function GetSyosaiJoken(ByRef PO_ErrMsg As String) As Integer

        ' Start at the failure code so that any exception leaves -255 for the caller, which only
        ' tests for a negative result; 0 is set only after every control has been filled.
        GetSyosaiJoken = -255

        Try
            ' The shared m_Joken is the only source here, and SetSyosaiJoken writes into the same
            ' object, so a load followed by a save round-trips the conditions. Each sort key is
            ' passed with its combo box to FK04_GetComboSelectIndex.
            With MDL_LS04_Main.m_Joken

                '条件設定
                FK04.FK04_GetComboSelectIndex(cboKey1, .Key(1), True, 0, 0)                             'key1
                FK04.FK04_GetComboSelectIndex(cboKey2, .Key(2), True, 0, 0)                             'key2
                FK04.FK04_GetComboSelectIndex(cboKey3, .Key(3), True, 0, 0)                             'key3

                chkGokeiOn1.Checked = .GokeiOn(1)
                chkGokeiOn2.Checked = .GokeiOn(2)
                chkGokeiOn3.Checked = .GokeiOn(3)

                ' These two label texts are also matched word for word in SetSyosaiJoken, so
                ' changing either string here breaks the round trip of the summary flag.
                If .SyukeiGokei = True Then
                    lblSyukeiType.Text = "合計表"
                Else
                    lblSyukeiType.Text = "明細表"
                End If

                ' Only exactly 1 shows as one line; any other value shows "２行形式", and
                ' SetSyosaiJoken then reads that back as 2. For example, a stored 3 is saved again
                ' as 2.
                If .LineCount = 1 Then
                    lblLineCount.Text = "１行形式"
                Else
                    lblLineCount.Text = "２行形式"
                End If

                chkSouGokeiOn.Checked = .GokeiOn(0)

                '表示項目
                spdOutputItem.ActiveSheetIndex = .LineCount - 1

                ' The spread has one sheet per line layout: a LineCount of 1 selects sheet 0 and a
                ' LineCount of 2 selects sheet 1, so LineCount must be 1 or 2 for the index to
                ' exist.
                Dim oSheet As SheetView = spdOutputItem.ActiveSheet
                ' Columns are cleared and rebuilt so the sheet holds exactly one column per entry
                ' of Hyoji_1; SetSyosaiJoken later walks these columns to rebuild the lists.
                oSheet.Columns.Clear()

                ' Skip the Add call when there are no display items, which leaves the sheet with
                ' zero columns.
                If .Hyoji_1.Count > 0 Then
                    oSheet.Columns.Add(0, .Hyoji_1.Count)
                End If

                For i = 0 To .Hyoji_1.Count - 1
                    ' Each cell's Tag holds the item ID that SetSyosaiJoken passes to MakeCellDef,
                    ' while Text only shows the Japanese name. A cell without a Tag would make
                    ' that later ToString call throw.
                    oSheet.Cells(0, i).Tag = .Hyoji_1(i).ID
                    oSheet.Cells(0, i).Text = .Hyoji_1(i).JpnNm

                    ' In two-line form, row 1 is filled from Hyoji_2 at the same index i, so
                    ' Hyoji_2 needs at least as many entries as Hyoji_1.
                    If .LineCount = 2 Then
                        oSheet.Cells(1, i).Tag = .Hyoji_2(i).ID
                        oSheet.Cells(1, i).Text = .Hyoji_2(i).JpnNm
                    End If
                Next

                ' Widths are fitted after every text is in place, so each column is sized to its
                ' longest heading.
                For i = 0 To oSheet.ColumnCount - 1
                    oSheet.Columns(i).Width = oSheet.Columns(i).GetPreferredWidth
                Next

                '帳票属性（自社）
                txtDenNoFr.Text = .DenNoFr                                                  '伝票No開始
                txtDenNoTo.Text = .DenNoTo                                                  '伝票No終了

                ' Any Torihiki value other than the three listed, including All, selects the "all"
                ' radio button, which SetSyosaiJoken saves back as All.
                Select Case .Torihiki
                    Case PaymentDetailModule.enmJokenTorihiki.Kake
                        radTorihikiKake.Checked = True
                    Case PaymentDetailModule.enmJokenTorihiki.Mae
                        radTorihikiMae.Checked = True
                    Case PaymentDetailModule.enmJokenTorihiki.Furi
                        radTorihikiFuri.Checked = True
                    Case Else
                        radTorihikiAll.Checked = True
                End Select

                FK04.FK04_GetComboSelectIndex(cboJigyou, .JigyouCd, True, 0, 0)                         '事業所
                txtBukaCd.Text = .BukaCd                                                    '部課CD
                ' CdCheck is called after each code is assigned so that it acts on the restored
                ' value and not on whatever the box held before.
                txtBukaCd.CdCheck()
                txtTanCd.Text = .TanCd                                                      '担当者CD
                txtTanCd.CdCheck()
                txtSihskCd.Text = .SihskCd                                                  '仕入先CD
                txtSihskCd.CdCheck()

                txtSimeYmd.Text = .SimeYmd                                                  '締日

                txtTekiyou.Text = .Tekiyou_Like                                             '摘要
                txtTukaCd.Text = .TukaCd                                                    '通貨CD

                txtInpman.Text = .InpmanCd                                                  'inpman
                txtInpman.CdCheck()
                txtChgYmdFr.Text = .ChgYmdFr                                                '更新日開始
                txtChgYmdTo.Text = .ChgYmdTo                                                '更新日終了
                FK04.FK04_GetComboSelectIndex(cboDenkuRm, .DenkuCd, True, 0, 0)                         '伝区
                chkGetFuriTe.Checked = .GetFuriTe
                FK04.FK04_GetComboSelectIndex(cboKoza, .KozaCd, True, 0, 0)                             '口座

                '手形/金額/内未払金
                txtTegNoFr.Text = .TegNoFr                                                  '手形No開始
                txtTegNoTo.Text = .TegNoTo                                                  '手形No終了
                txtTegYmdFr.Text = .TegYmdFr                                                '手形期日開始
                txtTegYmdTo.Text = .TegYmdTo                                                '手形期日終了
                ' Amounts are stored as strings, and a blank or spaces-only value clears the box.
                ' Any other text goes through CDec, which throws on non-numeric text, so the catch
                ' block returns -255.
                If Trim(.KinFr) = "" Then                                                   '金額開始
                    txtKinFr.Text = ""
                Else
                    txtKinFr.Value = CDec(.KinFr)
                End If
                If Trim(.KinTo) = "" Then                                                   '金額終了
                    txtKinTo.Text = ""
                Else
                    txtKinTo.Value = CDec(.KinTo)
                End If
                If Trim(.MihaKinFr) = "" Then                                               '内未払額開始
                    txtMihaKinFr.Text = ""
                Else
                    txtMihaKinFr.Value = CDec(.MihaKinFr)
                End If
                If Trim(.MihaKinTo) = "" Then                                               '内未払額終了
                    txtMihaKinTo.Text = ""
                Else
                    txtMihaKinTo.Value = CDec(.MihaKinTo)
                End If
                txtBikou.Text = .Bikou_Like                                                 '備考

                ' "1" and "0" pick the with-mark and without-mark buttons, and anything else picks
                ' "all". SetSyosaiJoken writes back "1", "0" or "" in the same order.
                Select Case .Mark                                                           'MARK
                    Case "1"
                        radMarkAri.Checked = True
                    Case "0"
                        radMarkNasi.Checked = True
                    Case Else
                        radMarkAll.Checked = True
                End Select

                '帳票属性（相手）
                txtTokskCd.Text = .TokskCd                                                  '仕入先CD
                txtTokskCd.CdCheck()
                txtSirskKbn1.Text = .SirskKbn1                                              '仕入先区分１
                txtSirskKbn2.Text = .SirskKbn2                                              '仕入先区分２
                txtSirskKbn3.Text = .SirskKbn3                                              '仕入先区分３
                txtSirskKbn4.Text = .SirskKbn4                                              '仕入先区分４
                txtSirskKbn5.Text = .SirskKbn5                                              '仕入先区分５
                txtSirBnrCd1.Text = .SirskBnrCd1                                            '分類CD１
                txtSirBnrCd1.CdCheck()
                txtSirBnrCd2.Text = .SirskBnrCd2                                            '分類CD２
                txtSirBnrCd2.CdCheck()
                txtSirBnrCd3.Text = .SirskBnrCd3                                            '分類CD３
                txtSirBnrCd3.CdCheck()
                txtSirBnrCd4.Text = .SirskBnrCd4                                            '分類CD４
                txtSirBnrCd4.CdCheck()
                txtSirBnrCd5.Text = .SirskBnrCd5                                            '分類CD５
                txtSirBnrCd5.CdCheck()
                txtTokSime.Text = .SirskSime                                                '締日
                FK04.FK04_GetComboSelectIndex(cboSirJigyou, .SirJigyouCd, True, 0, 0)                   '事業所
                txtSirBukaCd.Text = .SirBukaCd                                              '部課CD
                txtSirBukaCd.CdCheck()
                txtSirTanCd.Text = .SirTanCd                                                '担当者CD
                txtSirTanCd.CdCheck()

                '帳票設定
                chkGaikoku_Uti.Checked = .GaikokuFl_Uti                '対象：国内帳票
                chkGaikoku_Soto.Checked = .GaikokuFl_Soto             '対象：海外帳票
                chkKaiPage.Checked = .KaiPage                              '頁バラ
                txtDesignSheetNm.Text = .DesignSheetNm                '帳票レイアウトシート名
                ' The box shows one less than the stored value, and SetSyosaiJoken adds 1 back.
                ' For example, a stored 51 is shown as 50 and saved again as 51.
                txtPageRowCount.Value = .PageRowCount - 1             '１頁行数
                txtDataStartLine.Value = .DataStartLine                '明細・データ開始行No.

                ' This runs after KaiPage was restored above, so in summary mode it overrides that
                ' value. The page-break box is always unchecked and locked there, and
                ' SetSyosaiJoken therefore saves it as False.
                If .SyukeiGokei = True Then
                    pnlKoumokuGoukei.Dock = DockStyle.Fill
                    lblKoumokuGoukei.Dock = DockStyle.Fill
                    pnlKoumokuGoukei.Visible = True

                    chkKaiPage.BackColor = CtlDef.lockedBackColor
                    chkKaiPage.Enabled = False
                    chkKaiPage.Checked = False
                Else
                    ' In detail mode the panel is hidden, the box is enabled again, and the
                    ' KaiPage value restored above is kept.
                    pnlKoumokuGoukei.Visible = False
                    chkKaiPage.BackColor = Color.Transparent
                    chkKaiPage.Enabled = True
                End If
            End With

            GetSyosaiJoken = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method running this catch block, so the message
            ' gets the exception text, then the class and the method name.
            Dim ST As New StackTrace()
            Dim SF As StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString & vbCrLf & SF.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    '''  チェック処理
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' Returns -255 in two cases. On a failed check, a warning box has already been shown and
        ' PO_ErrMsg is left empty, so callers that show only a non-empty message do not warn
        ' twice. On an exception, PO_ErrMsg carries the error text.
        ErrCheck = -255
        Try
            PO_ErrMsg = ""

            ' The summary and remarks boxes are trimmed in place. SetSyosaiJoken copies
            ' txtBikou.Text without trimming, so the saved remarks are trimmed only because this
            ' check runs first in both save handlers.
            txtTekiyou.Text = Trim(txtTekiyou.Text)      '摘要
            txtBikou.Text = Trim(txtBikou.Text)          '備考

            '並べ替え２が１と同じ場合
            If cboKey1.SelectedIndex = cboKey2.SelectedIndex - 1 Then
                ' Reached when key 1's index equals key 2's index minus one. Index 0 of keys 2 and
                ' 3 counts as unset (see the check further down), so their entries are compared
                ' one position off. For example, key 1 at index 2 and key 2 at index 3 are treated
                ' as the same choice.
                Me.ActiveControl = cboKey2
                MessageBox.Show("並べ替えの選択が重複しています。", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            '並べ替え３が１,２のどちらかと同じ場合
            If cboKey1.SelectedIndex = cboKey3.SelectedIndex - 1 _
                    Or (cboKey2.SelectedIndex <> 0 And cboKey2.SelectedIndex = cboKey3.SelectedIndex) Then
                ' Key 3 is compared with key 1 using the same one-position offset and with key 2
                ' directly. When both key 2 and key 3 are at index 0 (unset), that is not a
                ' duplicate.
                Me.ActiveControl = cboKey3
                MessageBox.Show("並べ替えの選択が重複しています。", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            '並べ替え２が未設定で並べ替え３を設定している場合
            If cboKey2.SelectedIndex = 0 And cboKey3.SelectedIndex <> 0 Then
                ' Keys must be filled in order: key 3 may be set only when key 2 is set.
                Me.ActiveControl = cboKey2
                MessageBox.Show("並べ替え３を指定する場合は並べ替え２を指定してください", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' 範囲指定 '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '伝票No                                                  '
            If txtDenNoFr.Text <> "" And txtDenNoTo.Text <> "" Then  '
                ' A range is checked only when both ends are filled. CInt throws on non-numeric
                ' text or on values beyond the Integer range, and the catch then returns -255 with
                ' the message.
                If CInt(txtDenNoFr.Text) > CInt(txtDenNoTo.Text) Then            '
                    ' The tab page holding the offending box is brought to the front before focus
                    ' moves to it.
                    tab1.SelectTab(0)
                    Me.ActiveControl = txtDenNoTo
                    MessageBox.Show("伝票Noの範囲指定が不正です", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
            End If                                                   '
            '更新日                                                  '
            If Trim(txtChgYmdFr.Text) <> "" And Trim(txtChgYmdTo.Text) <> "" Then       '
                ' Dates are compared as strings, which orders them correctly only when both sides
                ' use the same fixed-width digit layout; as strings, "9" sorts after "10".
                If txtChgYmdFr.Text > txtChgYmdTo.Text Then          '
                    Me.ActiveControl = txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
            End If                                                  '
            '手形NO                                                  '
            If txtTegNoFr.Text <> "" And txtTegNoTo.Text <> "" Then              '
                ' Bill numbers follow the same numeric rule as slip numbers: both ends must be
                ' filled, and CInt throws on non-numeric text.
                If CInt(txtTegNoFr.Text) > CInt(txtTegNoTo.Text) Then            '
                    tab1.SelectTab(0)
                    Me.ActiveControl = txtTegNoTo
                    MessageBox.Show("手形Noの範囲指定が不正です", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
            End If                                                   '
            '手形期日                                                '
            If Trim(txtTegYmdFr.Text) <> "" And Trim(txtTegYmdTo.Text) <> "" Then       '
                If txtTegYmdFr.Text > txtTegYmdTo.Text Then          '
                    Me.ActiveControl = txtTegYmdTo
                    MessageBox.Show("手形期日の範囲指定が不正です", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
            End If                                                   '

            '金額                                                    '
            If txtKinFr.Text <> "" And txtKinTo.Text <> "" Then      '
                ' Value is a nullable number, and reading .Value on an empty one throws. The
                ' non-empty Text test above guards that read.
                If txtKinFr.Value.Value > txtKinTo.Value.Value Then
                    tab1.SelectTab(1)                                '
                    Me.ActiveControl = txtKinTo                      '
                    MessageBox.Show("金額の範囲指定が不正です", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
            End If

            '内未払額                                                '
            If txtMihaKinFr.Text <> "" And txtMihaKinTo.Text <> "" Then   '
                If txtMihaKinFr.Value.Value > txtMihaKinTo.Value.Value Then
                    tab1.SelectTab(2)                                '
                    Me.ActiveControl = txtMihaKinTo                  '
                    MessageBox.Show("内未払額の範囲指定が不正です", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
            End If
            '国内／海外                                             '
            If chkGaikoku_Uti.Checked = False And chkGaikoku_Soto.Checked = False Then
                ' At least one of the domestic and overseas boxes must be checked, or the report
                ' would have no target.
                tab1.SelectTab(3)
                Me.ActiveControl = chkGaikoku_Uti
                MessageBox.Show("国内/海外は１つ以上チェックを付けてください", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            'プリンタ選択チェック
            If Trim(cboPrinter.Text) = "" Then
                ' A blank or spaces-only printer name stops the check.
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' 0 is reached only when every check above has passed without exiting.
            ErrCheck = 0
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim SF As StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString & vbCrLf & SF.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 　詳細条件設定
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSyosaiJoken(ByRef PO_ErrMsg As String) As Integer
        SetSyosaiJoken = -255

        Try
            ' m_Joken is initialized before any field is written; the display items below are then
            ' appended one at a time with AddHyoji.
            Call MDL_LS04_Main.m_Joken.Initialize()

            With MDL_LS04_Main.m_Joken
                ' SelectedItem is used without a null test, so a combo box with nothing selected
                ' throws here and the catch returns -255.
                .JokenNm = cboJoken.SelectedItem.Text                                       '条件名

                ' Sort keys are saved by their displayed text, while the office, slip-type and
                ' account combo boxes below are saved by their Tag codes.
                .Key(1) = cboKey1.SelectedItem.Text                                         '並べ替え１
                .Key(2) = cboKey2.SelectedItem.Text                                         '並べ替え２
                .Key(3) = cboKey3.SelectedItem.Text                                         '並べ替え３

                .GokeiOn(1) = chkGokeiOn1.Checked                                           '小計１
                .GokeiOn(2) = chkGokeiOn2.Checked                                           '小計２
                .GokeiOn(3) = chkGokeiOn3.Checked                                           '小計３

                ' Reads back the label text set by GetSyosaiJoken; any text other than "合計表"
                ' counts as a detail report.
                If lblSyukeiType.Text = "合計表" Then                                       '集計条件
                    .SyukeiGokei = True
                Else
                    .SyukeiGokei = False
                End If

                ' Only "２行形式" gives 2, and every other label text gives 1.
                If lblLineCount.Text = "２行形式" Then                                      'ライン数
                    .LineCount = 2
                Else
                    .LineCount = 1
                End If

                .GokeiOn(0) = chkSouGokeiOn.Checked                                         '総計

                '印字項目
                Dim oSheet As SheetView = spdOutputItem.ActiveSheet

                ' Walks the columns built by GetSyosaiJoken in order, so column order on the sheet
                ' becomes the print order. Row 1 is read only in two-line form, and each Tag is
                ' turned back into an item definition by MakeCellDef.
                For i = 0 To oSheet.ColumnCount - 1
                    .AddHyoji(1, PaymentDetailModule.MakeCellDef(oSheet.Cells(0, i).Tag.ToString))
                    If .LineCount = 2 Then
                        .AddHyoji(2, PaymentDetailModule.MakeCellDef(oSheet.Cells(1, i).Tag.ToString))
                    End If
                Next

                .DenNoFr = txtDenNoFr.Text                                                  '伝票No開始
                .DenNoTo = txtDenNoTo.Text                                                  '伝票No終了
                ' Dates and the summary text are trimmed before saving, so spaces-only input is
                ' saved as blank.
                .SimeYmd = Trim(txtSimeYmd.Text)                                            '締日

                .JigyouCd = cboJigyou.SelectedItem.Tag                                      '事業所
                .BukaCd = txtBukaCd.Text                                                    '部課CD
                .TanCd = txtTanCd.Text                                                      '担当者CD
                .SihskCd = txtSihskCd.Text                                                  '仕入先CD

                ' The first checked button wins, and when none of the three specific buttons is
                ' checked, All is saved.
                If radTorihikiKake.Checked = True Then                                      '取引区分
                    .Torihiki = PaymentDetailModule.enmJokenTorihiki.Kake
                ElseIf radTorihikiMae.Checked = True Then
                    .Torihiki = PaymentDetailModule.enmJokenTorihiki.Mae
                ElseIf radTorihikiFuri.Checked = True Then
                    .Torihiki = PaymentDetailModule.enmJokenTorihiki.Furi
                Else
                    .Torihiki = PaymentDetailModule.enmJokenTorihiki.All
                End If

                .Tekiyou_Like = Trim(txtTekiyou.Text)                                        '摘要
                .TukaCd = txtTukaCd.Text                                                    '通貨CD

                .InpmanCd = txtInpman.Text                                                  'inpman
                txtInpman.CdCheck()
                .ChgYmdFr = Trim(txtChgYmdFr.Text)                                          '更新日開始
                .ChgYmdTo = Trim(txtChgYmdTo.Text)                                          '更新日終了
                .DenkuCd = cboDenkuRm.SelectedItem.Tag                                      '伝区
                .GetFuriTe = chkGetFuriTe.Checked
                .KozaCd = cboKoza.SelectedItem.Tag                                          '口座

                '手形/金額/内未払金
                .TegNoFr = txtTegNoFr.Text                                                  '手形No開始
                .TegNoTo = txtTegNoTo.Text                                                  '手形No終了
                .TegYmdFr = Trim(txtTegYmdFr.Text)                                          '手形期日開始
                .TegYmdTo = Trim(txtTegYmdTo.Text)                                          '手形期日終了
                ' Amounts are saved as the box text, which GetSyosaiJoken parses with CDec; a
                ' blank box stays blank.
                .KinFr = txtKinFr.Text                                                      '金額開始
                .KinTo = txtKinTo.Text                                                      '金額終了
                .MihaKinFr = txtMihaKinFr.Text                                              '内未払額開始
                .MihaKinTo = txtMihaKinTo.Text                                              '内未払額終了

                ' Saved without trimming here; the trim is done earlier by ErrCheck.
                .Bikou_Like = txtBikou.Text                                                 '備考

                ' Saved as "1", "0" or "", which GetSyosaiJoken maps back to the same three
                ' buttons.
                If radMarkAri.Checked = True Then                                           'MARK
                    .Mark = "1"
                ElseIf radMarkNasi.Checked = True Then
                    .Mark = "0"
                Else
                    .Mark = ""
                End If

                '帳票属性（相手）
                .TokskCd = txtTokskCd.Text                                                  '仕入先CD
                .SirskKbn1 = txtSirskKbn1.Text                                              '仕入先区分１
                .SirskKbn2 = txtSirskKbn2.Text                                              '仕入先区分２
                .SirskKbn3 = txtSirskKbn3.Text                                              '仕入先区分３
                .SirskKbn4 = txtSirskKbn4.Text                                              '仕入先区分４
                .SirskKbn5 = txtSirskKbn5.Text                                              '仕入先区分５
                .SirskBnrCd1 = txtSirBnrCd1.Text                                            '分類CD１
                .SirskBnrCd2 = txtSirBnrCd2.Text                                            '分類CD２
                .SirskBnrCd3 = txtSirBnrCd3.Text                                            '分類CD３
                .SirskBnrCd4 = txtSirBnrCd4.Text                                            '分類CD４
                .SirskBnrCd5 = txtSirBnrCd5.Text                                            '分類CD５
                .SirskSime = txtTokSime.Text                                                '締日
                .SirJigyouCd = cboSirJigyou.SelectedItem.Tag                                '事業所
                .SirBukaCd = txtSirBukaCd.Text                                              '部課CD
                .SirTanCd = txtSirTanCd.Text                                                '担当者CD

                '帳票設定
                .GaikokuFl_Uti = chkGaikoku_Uti.Checked                '対象：国内帳票
                .GaikokuFl_Soto = chkGaikoku_Soto.Checked              '対象：海外帳票
                ' In summary mode this box has been forced to unchecked, so KaiPage is saved as
                ' False there.
                .KaiPage = chkKaiPage.Checked                              '頁バラ
                .DesignSheetNm = txtDesignSheetNm.Text.Trim                '帳票レイアウトシート名
                ' Adds back the 1 that GetSyosaiJoken subtracted for display.
                .PageRowCount = CInt(txtPageRowCount.Value) + 1                  '１頁行数
                .DataStartLine = CInt(txtDataStartLine.Value)                    '明細・データ開始行No.

            End With

            SetSyosaiJoken = 0
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim SF As StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString & vbCrLf & SF.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' Overwrites the selected stored condition. It validates first, locks the form, copies the
    ''' controls into m_Joken, logs the action and then writes under the selected name. Exit Try
    ''' still runs the Finally block, so the form is always unlocked and any message is shown.
    ''' </summary>
    Private Sub btnHozonUwagaki_Click(sender As Object, e As EventArgs) Handles btnHozonUwagaki.Click

        Dim ErrMsg As String = ""
        Try
            ' The form is not locked yet, so a failed check returns here with the form still
            ' usable; the check's own warning has already been shown.
            If ErrCheck(ErrMsg) < 0 Then
                Exit Try
            End If

            'ボタン使用不可
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' m_Joken must hold the current screen values before it is passed to UpdateJokenDB.
            If SetSyosaiJoken(ErrMsg) < 0 Then
                Exit Try
            End If

            'OPEログ書き込み
            FK01.FK01_WriteOpeLog("条件上書", cboJoken.SelectedItem.Text)

            ' The return value is not tested. Any text this call leaves in ErrMsg is shown by the
            ' Finally block.
            UpdateJokenDB(cboJoken.SelectedItem.Text, MDL_LS04_Main.m_Joken, ErrMsg)

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim SF As StackFrame = ST.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString & vbCrLf & SF.GetMethod.Name
        Finally

            'ボタン使用可能
            Me.Enabled = True
            ' The form and cursor are restored on every path: success, a failed check, a failed
            ' step or an exception.
            Me.Cursor = System.Windows.Forms.Cursors.Default

            'エラーメッセージが設定されている場合は表示
            If ErrMsg <> "" Then
                'エラーメッセージ表示
                MessageBox.Show(ErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub


	''' <summary>
	''' Saves the current conditions under a new name. Steps in order: check the stored-name limit,
	''' ask for a name, reject a duplicate or a default name, validate the entries, then rebuild the
	''' combo box, fill m_Joken and write to the database.
	''' </summary>
	Private Sub btnHozonNamae_Click(sender As Object, e As EventArgs) Handles btnHozonNamae.Click

		Dim ErrMsg As String = ""
		Dim funcReturn As Integer

		Try
			Dim vJokenNm As New List(Of String)
			' Reads every stored condition name so the count can be checked against the limit.
			funcReturn = FK12_Joken.ReadJokenNm(vJokenNm, ErrMsg)
			If funcReturn < 0 Then
				Exit Try
			End If

			'２０件まで
			If vJokenNm.Count = 20 Then
				' With exactly 20 names already stored, no new one is added.
				MessageBox.Show("ユーザが登録できる条件は" & 20 & "個までです", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Exit Try
			End If

			Dim vName As String
			Dim vID As Integer

			' The current condition name is offered as the default. Cancel makes InputBox return
			' an empty string, which ends the save at the blank-name test below.
			vName = InputBox("条件名を入力してください（２０文字まで）", "条件保存", cboJoken.SelectedItem.Text)
			' Trimmed first and then cut to 20 characters; a 25-character entry keeps its first
			' 20.
			vName = Microsoft.VisualBasic.Left(Trim(vName), 20)
			If vName = "" Then Exit Try

			' A negative result is an error. Only a return of exactly 15 lets the save continue,
			' and any other value is treated as the name already being stored.
			funcReturn = FK12_Joken.GetJokenNo(vName, vID, ErrMsg)
			If funcReturn < 0 Then
				Exit Try
			ElseIf funcReturn <> 15 Then
				MessageBox.Show("同じ条件名が既に登録されています", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Exit Try
			End If

			'既定の条件と同じ名前はNG
			For i As Integer = 0 To MDL_LS04_Main.m_defaultJoken.Count - 1
				' Names matching any entry in m_defaultJoken are rejected, so stored user
				' conditions never share a default name.
				If vName = MDL_LS04_Main.m_defaultJoken(i) Then
					MessageBox.Show("同じ条件名で登録はできません", "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
					Exit Try
				End If
			Next

			'対象のデータがない場合は設定しない。()
			funcReturn = ErrCheck(ErrMsg)
			' Validation runs only after a name has been accepted, so the user types the name
			' before any range errors are reported.
			If funcReturn < 0 Then
				Exit Try
			End If

			'ボタン使用不可
			Me.Enabled = False
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

			'コンボボックスに追加
			cboJoken.Items.Clear()
			' The list is reduced to the new name alone and that entry is selected. This must
			' happen before SetSyosaiJoken, which reads JokenNm from cboJoken.SelectedItem.Text.
			cboJoken.AddList(vName, "")        '追加した条件名が選択された状態
			cboJoken.SelectedIndex = 0

			' With a named condition selected, overwrite and delete become available.
			btnHozonUwagaki.Enabled = True     '上書き保存ボタン使用可
			btnHozonSakujo.Enabled = True      '削除保存ボタン使用可

			funcReturn = SetSyosaiJoken(ErrMsg)
			If funcReturn < 0 Then
				Exit Try
			End If

			'OPEログ書き込み
			FK01.FK01_WriteOpeLog("条件保存", vName)

			' Written under the typed name; its result is kept in funcReturn, and any message left
			' in ErrMsg is shown by the Finally block.
			funcReturn = UpdateJokenDB(vName, MDL_LS04_Main.m_Joken, ErrMsg)

		Catch ex As Exception
			Dim ST As New StackTrace()
			Dim SF As StackFrame = ST.GetFrame(0)
			ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString & vbCrLf & SF.GetMethod.Name
		Finally

			'ボタン使用可能
			Me.Enabled = True
			Me.Cursor = System.Windows.Forms.Cursors.Default

			'エラーメッセージが設定されている場合は表示
			If ErrMsg <> "" Then
				'エラーメッセージ表示
				MessageBox.Show(ErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If

		End Try

	End Sub

	''' <summary>
	''' Deletes the selected stored condition after the user confirms it, then switches to the first
	''' default condition name. This needs m_defaultJoken to hold at least one entry.
	''' </summary>
	Private Sub btnHozonSakujo_Click(sender As Object, e As EventArgs) Handles btnHozonSakujo.Click

		Dim ErrMsg As String = ""

		Try
			' Any answer other than Yes leaves without locking the form or deleting.
			If MessageBox.Show("選択中の帳票種類を削除してもよろしいですか", "支払明細表", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
				Exit Try
			End If

			'ボタン使用不可
			Me.Enabled = False
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

			'OPEログ書き込み
			FK01.FK01_WriteOpeLog("条件削除", cboJoken.SelectedItem.Text)

			' The action is logged before the delete, so the log entry is written even when the
			' delete then fails.
			If FK12_Joken.DeleteJokenFromDB(cboJoken.SelectedItem.Text, ErrMsg) < 0 Then
				Exit Try
			End If

			' Reached only after a successful delete, so the screen moves away from the name that
			' was just removed.
			JokenSelectChanged(MDL_LS04_Main.m_defaultJoken(0))

		Catch ex As Exception
			Dim ST As New StackTrace()
			Dim SF As StackFrame = ST.GetFrame(0)
			ErrMsg = ex.Message & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString & vbCrLf & SF.GetMethod.Name
		Finally

			'ボタン使用可能
			Me.Enabled = True
			Me.Cursor = System.Windows.Forms.Cursors.Default

			'エラーメッセージが設定されている場合は表示
			If ErrMsg <> "" Then
				'エラーメッセージ表示
				MessageBox.Show(ErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If

		End Try

	End Sub

End Class
