' Drives the interactive side of a product master form: switching the search mode, noticing edits,
' enforcing the rules between the lot, expense and stock-required inputs, moving focus on Enter,
' and choosing which list columns are shown. Edit-related handlers call
' SubChangeMode(MyMode.KobetuEditChanged), mostly only while lblMode reads 修正 and only for
' controls whose Modified flag is set; InitKobetuModified clears those flags across pnlKobetuBody.
' MakeSentakuList fills the shared m_list value lists, and other handlers look entries up by
' value, such as 21 for ﾛｯﾄ原価 and 1 for 必要. A save runs KousinHin on bgWorkerKousin. Its
' completion handler treats -255 as failure and otherwise returns to the list or detail panel
' according to m_curTaisyo.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "イベント処理"

#Region "商品検索区分設定"
    ''' <summary>
    ''' Switching to name search empties the condition box and copies txtNm1's IME mode and format,
    ''' so the box accepts the same kind of text as the name field it searches.
    ''' </summary>
    Private Sub radSearchNm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSearchNm.CheckedChanged
        If radSearchNm.Checked Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtNm1.ImeMode
            txtJoken.Format = txtNm1.Format
        End If
    End Sub

    ''' <summary>
    ''' Same as the name search, but the box takes its IME mode and format from KanaNameText for a
    ''' kana search. Both handlers act only on the button that became checked, so each switch does
    ''' the work once.
    ''' </summary>
    Private Sub radSearchKm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSearchKm.CheckedChanged
        If radSearchKm.Checked Then
            txtJoken.Text = ""
            txtJoken.ImeMode = KanaNameText.ImeMode
            txtJoken.Format = KanaNameText.Format
        End If
    End Sub

#End Region

#Region "イニシャライズ関連"

    ''' <summary>
    ''' Shared ModifiedChanged handler for nearly every detail input. It moves the screen into the
    ''' edited state only in 修正 mode, and never on a new entry.
    ''' </summary>
    Private Sub txtCd_ModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNm2.ModifiedChanged, txtNm1.ModifiedChanged, _
        KanaNameText.ModifiedChanged, txtRm.ModifiedChanged, txtSoukoCd.ModifiedChanged, _
        txtHinBnrCd1.ModifiedChanged, txtHinBnrCd2.ModifiedChanged, txtHinBnrCd3.ModifiedChanged, txtHinBnrCd4.ModifiedChanged, txtHinBnrCd5.ModifiedChanged, txtHinBnrCd6.ModifiedChanged, cboHinSyuCdPrd.ModifiedChanged, txtHinKbn1.ModifiedChanged, txtHinKbn2.ModifiedChanged, txtHinKbn3.ModifiedChanged, txtHinKbn4.ModifiedChanged, txtHinKbn5.ModifiedChanged, txtLeadTime.ModifiedChanged, txtHiriSur.ModifiedChanged, txtHatuLotto.ModifiedChanged, cboKazeiUricd.ModifiedChanged, cboKazeiSircd.ModifiedChanged, cboHinSyuCdUri.ModifiedChanged, cboHinSyuCdSir.ModifiedChanged, cboHinSyuCdNsk.ModifiedChanged, cboHinSyuCdHtu.ModifiedChanged, cboHinSyuCdJyu.ModifiedChanged, cboKngHsuFl.ModifiedChanged, cboKakerituYouhi.ModifiedChanged, cboZaikoYouhi.ModifiedChanged, cboTanaHou.ModifiedChanged, cboTankaFl.ModifiedChanged, cboGenkaHou.ModifiedChanged, txtHgenTnkNuki.ModifiedChanged, txtHsirTnkNuki.ModifiedChanged, txtHsirTnkKomi.ModifiedChanged, txtUriTnk1_Nuki.ModifiedChanged, txtUriTnk1_Komi.ModifiedChanged, txtUriTnk2_Nuki.ModifiedChanged, txtUriTnk2_Komi.ModifiedChanged, txtUriTnk3_Nuki.ModifiedChanged, txtUriTnk3_Komi.ModifiedChanged, txtUriTnk4_Nuki.ModifiedChanged, txtUriTnk4_Komi.ModifiedChanged, txtHuriCaseTnkNuki.ModifiedChanged, txtHuriCaseTnkKomi.ModifiedChanged, txtHuriTnkNuki.ModifiedChanged, txtHuriTnkKomi.ModifiedChanged, txtHgenCaseTnkNuki.ModifiedChanged, txtSirskCd.ModifiedChanged, txtTokskCd.ModifiedChanged, txtTaniJur.ModifiedChanged, cboJigyou.ModifiedChanged, cboJurTaniNm.ModifiedChanged, cboTaniNm.ModifiedChanged, txtBikou.ModifiedChanged, txtZaikoTnkNuki.ModifiedChanged, txtZaikoCaseTnkNuki.ModifiedChanged, cboCaseTaniNm.ModifiedChanged, _
        txtJurHgenTnkNuki.ModifiedChanged, txtJurHsirTnkNuki.ModifiedChanged, txtJurHsirTnkKomi.ModifiedChanged, txtJurUriTnk1_Nuki.ModifiedChanged, txtJurUriTnk1_Komi.ModifiedChanged, txtJurUriTnk2_Nuki.ModifiedChanged, txtJurUriTnk2_Komi.ModifiedChanged, txtJurUriTnk3_Nuki.ModifiedChanged, txtJurUriTnk3_Komi.ModifiedChanged, txtJurUriTnk4_Nuki.ModifiedChanged, txtJurUriTnk4_Komi.ModifiedChanged, txtJurHuriTnkNuki.ModifiedChanged, txtJurHuriTnkKomi.ModifiedChanged, txtYayoiKariKmk.ModifiedChanged, txtBugyoKariKmk.ModifiedChanged, txtDaijinKariKmk.ModifiedChanged, txtYayoiKariHjo.ModifiedChanged, txtBugyoKariHjo.ModifiedChanged, txtDaijinKariHjo.ModifiedChanged, txtBikou2.ModifiedChanged, txtBikou3.ModifiedChanged, txtZaikoJurTnkNuki.ModifiedChanged, _
        cboZaiTankaFl.ModifiedChanged, cboGenTankaFl.ModifiedChanged, txtCaseUriTnk1_Nuki.ModifiedChanged, txtCaseUriTnk2_Nuki.ModifiedChanged, txtCaseUriTnk3_Nuki.ModifiedChanged, txtCaseUriTnk4_Nuki.ModifiedChanged, txtCaseUriTnk1_Komi.ModifiedChanged, txtCaseUriTnk2_Komi.ModifiedChanged, txtCaseUriTnk3_Komi.ModifiedChanged, txtCaseUriTnk4_Komi.ModifiedChanged

        If lblMode.Text = "修正" Then
            ' ModifiedChanged also fires when the flag drops back to False
            ' (InitModifiedOnContainer does this), so each branch checks that Modified is True
            ' before changing mode. A sender of any other type is ignored.
            If TypeOf sender Is GcTextBox Then
                If CType(sender, GcTextBox).Modified Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
            ElseIf TypeOf sender Is GcNumber Then
                If CType(sender, GcNumber).Modified Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
            ElseIf TypeOf sender Is GcDateTime Then
                If CType(sender, GcDateTime).Modified Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
            ElseIf TypeOf sender Is GcComboBox Then
                If CType(sender, GcComboBox).Modified Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Handles both the lot/normal radios and the use on/off radios. Any of them marks the record
    ''' edited in 修正 mode, but only the lot/normal pair reshapes the dependent inputs. Both the
    ''' checked and the unchecked radio raise this event, and the Checked tests keep the work to
    ''' once per switch.
    ''' </summary>
    Private Sub radSiyoOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radLotFl_Normal.CheckedChanged, radLotFl_Lot.CheckedChanged, radSiyoOff.CheckedChanged, radSiyoOn.CheckedChanged
        Dim i As Integer

        If lblMode.Text = "修正" Then
            SubChangeMode(MyMode.KobetuEditChanged)
        End If

        ' The sender is compared by reference with the two lot radios, so the use on/off radios
        ' fall through both branches.
        If (CType(sender, System.Windows.Forms.Control) Is radLotFl_Lot) Then
            '----------------------------------------------------------------------
            '　ロット商品の場合、
            '　　在庫要否強制「必要」
            '　　諸経費フラグ解除
            '----------------------------------------------------------------------
            If radLotFl_Lot.Checked Then
                ' GetValListIdx finds the position of value 1 (必要) in m_listZaikoYouhi. A lot
                ' product is therefore always stock-required, and the combo is locked. Clearing
                ' chkSyokeihiFl raises its own handler when it was checked.
                cboZaikoYouhi.SelectedIndex = MstDef.GetValListIdx(m_listZaikoYouhi, 1)
                cboZaikoYouhi.Enabled = False
                Me.chkSyokeihiFl.Checked = False
                Me.chkSyokeihiFl.Enabled = False
                Me.chkSyokeihiFl.BackColor = CtlDef.lockedBackColor

                ' In both cost-method combos, only the item tagged 21 stays visible and selected.
                ' 21 is the value MakeSentakuList gives ﾛｯﾄ原価.
                With cboGenkaHou
                    For i = 0 To .Items.Count - 1
                        If CInt(.Items(i).Tag) = 21 Then
                            .SelectedIndex = i
                            .Items(i).Visible = True
                        Else
                            .Items(i).Visible = False
                        End If
                    Next
                End With
                With cboTanaHou
                    For i = 0 To .Items.Count - 1
                        If CInt(.Items(i).Tag) = 21 Then
                            .SelectedIndex = i
                            .Items(i).Visible = True
                        Else
                            .Items(i).Visible = False
                        End If
                    Next
                End With
            End If

        ElseIf (CType(sender, System.Windows.Forms.Control) Is radLotFl_Normal) Then
            '----------------------------------------------------------------------
            '　通常商品の場合、
            '　　在庫要否選択可能
            '　　諸経費フラグ選択可能
            '----------------------------------------------------------------------
            If radLotFl_Normal.Checked Then
                ' A freshly initialised gtypHin supplies the default GENKA_HOU and TANA_HOU, which
                ' are reselected when the product goes back to normal.
                Dim hin As CLS_M52_Hin.gtypHin
                hin = New CLS_M52_Hin.gtypHin
                hin.Initialize(True)
                cboZaikoYouhi.Enabled = True
                Me.chkSyokeihiFl.Enabled = True
                Me.chkSyokeihiFl.BackColor = Color.Transparent

                ' The lot-only item (tag 21) is hidden and every other item is shown again. The
                ' item whose tag matches the default is selected.
                With cboGenkaHou
                    For i = 0 To .Items.Count - 1
                        If CInt(.Items(i).Tag) = 21 Then
                            .Items(i).Visible = False
                        Else
                            If CInt(.Items(i).Tag) = hin.GENKA_HOU Then
                                .SelectedIndex = i
                            End If
                            .Items(i).Visible = True
                        End If
                    Next
                    ' When no item was selected, the first item becomes the fallback, so the combo
                    ' never stays blank. The same rule follows for cboTanaHou.
                    If .SelectedIndex = -1 Then .SelectedIndex = 0
                End With
                With cboTanaHou
                    For i = 0 To .Items.Count - 1
                        If CInt(.Items(i).Tag) = 21 Then
                            .Items(i).Visible = False
                        Else
                            If CInt(.Items(i).Tag) = hin.TANA_HOU Then
                                .SelectedIndex = i
                            End If
                            .Items(i).Visible = True
                        End If
                    Next
                    If .SelectedIndex = -1 Then .SelectedIndex = 0
                End With

            End If
        End If

    End Sub

#End Region

#Region "BGWorker関連"

    ''' <summary>
    ''' Runs on the worker thread. Only KousinHin's integer return leaves this method.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Try
            ' -255 is stored before the call. If KousinHin throws, the empty Catch leaves this
            ' value in place, and the completion handler reads it as failure.
            e.Result = -255
            Dim ret As Integer = -255
            ret = KousinHin()

            e.Result = ret

        Catch ex As Exception

        Finally
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub
    ''' <summary>
    ''' Runs back on the UI thread after the save. On -255 it calls FK01.FK01_FncToTopGamenEx with
    ''' the form handle. Any other result shows the list or the detail panel, chosen by m_curTaisyo.
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim errMsg As String = ""

        Try

            If CInt(e.Result) = -255 Then
                FK01.FK01_FncToTopGamenEx(Me.Handle, errMsg)
            Else
                If m_curTaisyo = enmTaisyo.Itiran Then
                    ' 一覧表示への遷移
                    ShowItiranPanel()
                Else
                    ' 個別表示への遷移（明細画面）
                    ShowKobetuPanel("")
                End If
            End If

        Catch ex As Exception
            ' Frame 0 is this method itself, so the message names this handler rather than the
            ' method that threw.
            Dim st As New StackTrace()   'スタックトレース　オブジェクトのインスタンス生成
            Dim sf As StackFrame = st.GetFrame(0)   'スタックフレーム　オブジェクトにcurrentのスタックフレームを格納
            'エラー文＋エラー発生クラス名＋エラー発生メソッド名
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' Runs on success and on error alike: the form is re-enabled, the cursor reset and the
            ' progress animation stopped before any error box appears.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Ani_ProgressRev1.EndDsp()
            If Not errMsg = "" Then
                MessageBox.Show(errMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Rebuilds every value/name list used for the combos. Each list is cleared first, so calling
    ''' this again does not duplicate entries.
    ''' </summary>
    Private Sub MakeSentakuList()

        Dim wList As MstDef.gtypValList
        Dim i As Integer
        Dim lstKazeiMst As New List(Of CLS_M01_Kazei.gtypKazeiHd)
        Dim strErrInfo As String = ""
        Dim cboDmy As New Ctl_GcColorCombo

        ' The list order is the display order. The values are the codes that get stored, and other
        ' handlers search for them by value, not by position.
        With m_listKngHsuFl
            .Clear()
            wList.value = 0 : wList.nm = "切り捨て" : .Add(wList)
            wList.value = 1 : wList.nm = "切り上げ" : .Add(wList)
            wList.value = 2 : wList.nm = "四捨五入" : .Add(wList)
        End With

        With m_listKakerituYouhi
            .Clear()
            wList.value = 0 : wList.nm = "不要" : .Add(wList)
            wList.value = 1 : wList.nm = "必要" : .Add(wList)
        End With
        With m_listZaikoYouhi
            .Clear()
            wList.value = 0 : wList.nm = "不要" : .Add(wList)
            wList.value = 1 : wList.nm = "必要" : .Add(wList)
        End With

        ' m_listTanaHou has one entry more than m_listGenkaHou (3, 在庫単価). Its values are not in
        ' ascending order: 21 sits before 3.
        With m_listTanaHou
            .Clear()
            wList.value = 0 : wList.nm = "標準原価" : .Add(wList)
            wList.value = 1 : wList.nm = "最終仕入" : .Add(wList)
            wList.value = 12 : wList.nm = "倉庫別移動平均" : .Add(wList)
            wList.value = 13 : wList.nm = "月別総平均" : .Add(wList)
            wList.value = 21 : wList.nm = "ﾛｯﾄ原価" : .Add(wList)
            wList.value = 3 : wList.nm = "在庫単価" : .Add(wList)
        End With

        With m_listGenkaHou
            .Clear()
            wList.value = 0 : wList.nm = "標準原価" : .Add(wList)
            wList.value = 1 : wList.nm = "最終仕入" : .Add(wList)
            wList.value = 12 : wList.nm = "倉庫別移動平均" : .Add(wList)
            wList.value = 13 : wList.nm = "月別総平均" : .Add(wList)
            wList.value = 21 : wList.nm = "ﾛｯﾄ原価" : .Add(wList)
        End With

        ' The tax lists are not fixed here. They come from the tax master read through _taxRate,
        ' and each row is routed by its ZEIBUN.
        With m_listTankaFl
            .Clear()
            m_listKazeiUri.Clear()
            m_listKazeiSir.Clear()

            _taxRate.GetMstLst(lstKazeiMst, False, strErrInfo, True)

            ' lstTarget starts as m_listTankaFl. A ZEIBUN of 1 sends the row to m_listKazeiUri and
            ' a ZEIBUN of 2 sends it to m_listKazeiSir. Any other value adds the row to whichever
            ' list was chosen last. For example, with ZEIBUN values 0, 1, 3, the first row goes to
            ' m_listTankaFl and the second and third go to m_listKazeiUri.
            Dim lstTarget As List(Of MstDef.gtypValList) = m_listTankaFl
            For i = 0 To lstKazeiMst.Count - 1
                If lstKazeiMst(i).ZEIBUN = 1 Then
                    lstTarget = m_listKazeiUri
                ElseIf lstKazeiMst(i).ZEIBUN = 2 Then
                    lstTarget = m_listKazeiSir
                End If
                wList.value = lstKazeiMst(i).KAZEI
                wList.nm = lstKazeiMst(i).KAZEI_RM
                lstTarget.Add(wList)
            Next
        End With

        With m_listLotFl
            .Clear()
            wList.value = 0 : wList.nm = "通常" : .Add(wList)
            wList.value = 1 : wList.nm = "ﾛｯﾄ" : .Add(wList)
        End With

        ' 使用する (1) is listed before 使用しない (0), so the first entry is the "use" choice.
        With m_listSiyoKbn
            .Clear()
            wList.value = 1 : wList.nm = "使用する" : .Add(wList)
            wList.value = 0 : wList.nm = "使用しない" : .Add(wList)
        End With
    End Sub
    ''' <summary>
    ''' Replaces the combo's items with the list's entries, passing each name as the display text
    ''' and each value to AddList. An empty list leaves the combo empty.
    ''' </summary>
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        PO_Cbo.Items.Clear()

        For i As Integer = 0 To PI_List.Count - 1
            PO_Cbo.AddList(PI_List(i).nm, PI_List(i).value)
        Next
    End Sub

    ''' <summary>
    ''' Resets the edited flags on every detail input so that only later edits raise the edited mode
    ''' again.
    ''' </summary>
    Private Sub InitKobetuModified()
        InitModifiedOnContainer(Me.pnlKobetuBody)
    End Sub
    ''' <summary>
    ''' Walks the control tree depth first and clears Modified on the four editor types. It descends
    ''' only into Panel and GroupBox children, so inputs inside other container types keep their
    ''' flags.
    ''' </summary>
    Private Sub InitModifiedOnContainer(ByRef PI_Container As Control)

        For Each ctl As Control In PI_Container.Controls
            If TypeOf ctl Is GcTextBox Then
                CType(ctl, GcTextBox).Modified = False
            ElseIf TypeOf ctl Is GcNumber Then
                CType(ctl, GcNumber).Modified = False
            ElseIf TypeOf ctl Is GcDateTime Then
                CType(ctl, GcDateTime).Modified = False
            ElseIf TypeOf ctl Is GcComboBox Then
                CType(ctl, GcComboBox).Modified = False
            ElseIf TypeOf ctl Is Panel OrElse TypeOf ctl Is GroupBox Then
                InitModifiedOnContainer(ctl)
            End If
        Next ctl
    End Sub
    ''' <summary>
    ''' Sets the allowed range and the digit layout of each numeric input. For example, txtHiriSur
    ''' accepts 0 to 999999 with 6 integer digits, no decimals and a comma separator.
    ''' </summary>
    Private Sub SetMaxMinValueKeta()
        With txtHiriSur
            .orgMaxValue = 999999
            .orgMinValue = 0
            .SetDisplayFields(0, ",")
            .SetInputFields(6, 0, "")
        End With
        ' The quantity decimals come from FK01.gKetaJUR_SYOSU_DISP and are used both for display
        ' and for input.
        With txtTaniJur
            .orgMaxValue = 9999999
            .orgMinValue = 0
            .SetDisplayFields(FK01.gKetaJUR_SYOSU_DISP, ",")
            .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
        End With
        With txtLeadTime
            .orgMaxValue = 9999
            .orgMinValue = 0
            .SetDisplayFields(0, ",")
            .SetInputFields(4, 0, "")
        End With

        ' The unit-price inputs share one setting, so they are gathered here and configured in a
        ' single loop.
        Dim lstTanka As New List(Of Ctl_GcColorNum)
        lstTanka.Add(txtHgenTnkNuki)
        lstTanka.Add(txtHuriTnkNuki)
        lstTanka.Add(txtHuriTnkKomi)
        lstTanka.Add(txtHuriCaseTnkNuki)
        lstTanka.Add(txtHuriCaseTnkKomi)
        lstTanka.Add(txtUriTnk1_Nuki)
        lstTanka.Add(txtUriTnk1_Komi)
        lstTanka.Add(txtUriTnk2_Nuki)
        lstTanka.Add(txtUriTnk2_Komi)
        lstTanka.Add(txtUriTnk3_Nuki)
        lstTanka.Add(txtUriTnk3_Komi)
        lstTanka.Add(txtUriTnk4_Nuki)
        lstTanka.Add(txtUriTnk4_Komi)
        lstTanka.Add(txtCaseUriTnk1_Nuki)
        lstTanka.Add(txtCaseUriTnk1_Komi)
        lstTanka.Add(txtCaseUriTnk2_Nuki)
        lstTanka.Add(txtCaseUriTnk2_Komi)
        lstTanka.Add(txtCaseUriTnk3_Nuki)
        lstTanka.Add(txtCaseUriTnk3_Komi)
        lstTanka.Add(txtCaseUriTnk4_Nuki)
        lstTanka.Add(txtCaseUriTnk4_Komi)
        lstTanka.Add(txtHsirTnkNuki)
        lstTanka.Add(txtHsirTnkKomi)
        lstTanka.Add(txtJurHgenTnkNuki)
        lstTanka.Add(txtJurHuriTnkNuki)
        lstTanka.Add(txtJurHuriTnkKomi)
        lstTanka.Add(txtJurUriTnk1_Nuki)
        lstTanka.Add(txtJurUriTnk1_Komi)
        lstTanka.Add(txtJurUriTnk2_Nuki)
        lstTanka.Add(txtJurUriTnk2_Komi)
        lstTanka.Add(txtJurUriTnk3_Nuki)
        lstTanka.Add(txtJurUriTnk3_Komi)
        lstTanka.Add(txtJurUriTnk4_Nuki)
        lstTanka.Add(txtJurUriTnk4_Komi)
        lstTanka.Add(txtJurHsirTnkNuki)
        lstTanka.Add(txtJurHsirTnkKomi)
        lstTanka.Add(txtZaikoTnkNuki)
        lstTanka.Add(txtZaikoJurTnkNuki)

        ' Every price listed accepts 0 to 999999999: up to 9 integer digits, with the decimal
        ' count taken from FK01.gKetaTANKA_SYOSU_DISP.
        For i As Integer = 0 To lstTanka.Count - 1
            With lstTanka(i)
                .orgMaxValue = 999999999
                .orgMinValue = 0
                .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
            End With
        Next i

    End Sub


    ''' <summary>
    ''' Builds the caption from columns 3, 4 and 5 of the given row, joined by single spaces. PI_Row
    ''' must be a valid row of the active sheet.
    ''' </summary>
    Private Sub SetCurrentName(ByVal PI_Row As Integer)
        lblCurrentName.Text = spdMaster.ActiveSheet.Cells(PI_Row, 3).Text & " " & spdMaster.ActiveSheet.Cells(PI_Row, 4).Text & " " & spdMaster.ActiveSheet.Cells(PI_Row, 5).Text
    End Sub


    ''' <summary>
    ''' Trims the unit name typed into any of the four unit combos, passing it through txtTaniNm,
    ''' and writes the trimmed text back into the combo that lost focus.
    ''' </summary>
    Private Sub cboTaniNm_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboJurTaniNm.Validated, cboTaniNm.Validated, cboItiranTaniNm.Validated, cboCaseTaniNm.Validated
        Dim cbo As GcComboBox
        cbo = CType(sender, GcComboBox)
        txtTaniNm.Text = Trim(cbo.Text)
        cbo.Text = txtTaniNm.Text
    End Sub

    Private Sub cboTaniNm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboCaseTaniNm.KeyPress, cboItiranTaniNm.KeyPress, cboJurTaniNm.KeyPress, cboTaniNm.KeyPress
        Dim cbo As GcComboBox
        cbo = CType(sender, GcComboBox)
        If e.KeyChar = "　" Then
            e.Handled = True
            Dim cbo2 As Ctl_GcColorCombo
            cbo2 = CType(sender, Ctl_GcColorCombo)
            cbo2.DroppedDown = Not cbo2.DroppedDown
        End If

    End Sub


    ''' <summary>
    ''' Same full-width-space toggle for the price-basis combos.
    ''' </summary>
    Private Sub cboTankaKbn_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboGenTankaFl.KeyPress, cboTankaFl.KeyPress, cboZaiTankaFl.KeyPress, cboItiranZaiTankaFlNm.KeyPress, cboItiranTankaFlNm.KeyPress, cboItiranGTankaFlNm.KeyPress
        Dim cbo As Ctl_GcColorCombo
        cbo = CType(sender, Ctl_GcColorCombo)
        If e.KeyChar = "　" Then
            e.Handled = True
            Dim cbo2 As Ctl_GcColorCombo
            cbo2 = CType(sender, Ctl_GcColorCombo)
            cbo2.DroppedDown = Not cbo2.DroppedDown
        End If

    End Sub

    ''' <summary>
    ''' Enter handling shared by all the unit-price inputs.
    ''' </summary>
    Private Sub txtDateNum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtJurHgenTnkNuki.KeyDown, txtJurHsirTnkNuki.KeyDown, txtJurHsirTnkKomi.KeyDown, txtJurUriTnk1_Nuki.KeyDown, txtJurUriTnk1_Komi.KeyDown, txtJurUriTnk2_Nuki.KeyDown, txtJurUriTnk2_Komi.KeyDown, txtJurUriTnk3_Nuki.KeyDown, txtJurUriTnk3_Komi.KeyDown, txtJurUriTnk4_Nuki.KeyDown, txtJurUriTnk4_Komi.KeyDown, txtJurHuriTnkNuki.KeyDown, txtJurHuriTnkKomi.KeyDown, txtUriTnk4_Nuki.KeyDown, txtUriTnk4_Komi.KeyDown, txtUriTnk3_Nuki.KeyDown, txtUriTnk3_Komi.KeyDown, txtUriTnk2_Nuki.KeyDown, txtUriTnk2_Komi.KeyDown, txtUriTnk1_Nuki.KeyDown, txtUriTnk1_Komi.KeyDown, txtZaikoTnkNuki.KeyDown, txtZaikoCaseTnkNuki.KeyDown, txtHuriTnkNuki.KeyDown, txtHuriTnkKomi.KeyDown, txtHuriCaseTnkNuki.KeyDown, txtHuriCaseTnkKomi.KeyDown, txtHsirTnkNuki.KeyDown, txtHsirTnkKomi.KeyDown, txtHgenTnkNuki.KeyDown, txtHgenCaseTnkNuki.KeyDown, _
        txtZaikoJurTnkNuki.KeyDown, txtCaseUriTnk1_Nuki.KeyDown, txtCaseUriTnk2_Nuki.KeyDown, txtCaseUriTnk3_Nuki.KeyDown, txtCaseUriTnk4_Nuki.KeyDown, txtCaseUriTnk1_Komi.KeyDown, txtCaseUriTnk2_Komi.KeyDown, txtCaseUriTnk3_Komi.KeyDown, txtCaseUriTnk4_Komi.KeyDown
        ' While the control's drop-down is open, Enter is left to the drop-down.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            '何もしない
        Else
            If e.KeyCode = Keys.Enter Then
                ' The branch follows the name of the focused control, not the sender. The stock
                ' price fields end the tab order by jumping back to txtNm1. txtZaikoTnkNuki goes
                ' on to txtHgenCaseTnkNuki only when the case stock price is visible. Every other
                ' price moves to the next tab stop.
                Select Case Me.ActiveControl.Name
                    Case "txtZaikoTnkNuki"
                        If txtZaikoCaseTnkNuki.Visible = False Then
                            e.Handled = True
                            Me.ActiveControl = Me.txtNm1
                        Else
                            e.Handled = True
                            Me.ActiveControl = Me.txtHgenCaseTnkNuki
                        End If
                    Case "txtZaikoCaseTnkNuki"
                        e.Handled = True
                        Me.ActiveControl = Me.txtNm1
                    Case "txtZaikoJurTnkNuki"
                        e.Handled = True
                        Me.ActiveControl = Me.txtNm1
                    Case Else
                        e.Handled = True
                        SelectNextControl(CType(sender, Control), True, True, True, True)
                End Select
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Opens the warehouse registration dialog modally and disposes it once it closes. Any error is
    ''' shown in a message box titled 商品登録.
    ''' </summary>
    Private Sub btnSoukoTouroku_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSoukoTouroku.Click
        Dim errMsg As String = ""

        Try

            Dim frm As New FRM_FK19

            frm.ShowDialog(Me)
            frm.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()   'スタックトレース　オブジェクトのインスタンス生成
            Dim sf As StackFrame = st.GetFrame(0)   'スタックフレーム　オブジェクトにcurrentのスタックフレームを格納
            'エラー文＋エラー発生クラス名＋エラー発生メソッド名
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            If Not errMsg = "" Then
                MessageBox.Show(errMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the warehouse code field.
    ''' </summary>
    Private Sub txtSoukoCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSoukoCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' When stock is required (tag 1) and the code is still empty, the lookup opens as if
            ' F4 were pressed. In every other case focus moves on.
            If CInt(Me.cboZaikoYouhi.SelectedItem.Tag) = 1 Then
                If txtSoukoCd.Text <> "" Then
                    Me.SelectNextControl(txtSoukoCd, True, True, True, True)
                Else
                    txtSoukoCd.ShowSansyo(New KeyEventArgs(Keys.F4))
                End If
            Else
                Me.SelectNextControl(txtSoukoCd, True, True, True, True)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Toggles the detailed-search group between collapsed (exactly 20 high) and m_grpSyosaiHeight.
    ''' Both panels grow or shrink by the same difference. For example, with m_grpSyosaiHeight at
    ''' 120, expanding adds 100 to pnlItiranHead and to pnlItiranJoken.
    ''' </summary>
    Private Sub btnJokenSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJokenSyosai.Click
        If Me.grpJokenSyosai.Height = 20 Then
            Me.grpJokenSyosai.Height = m_grpSyosaiHeight
            Me.pnlItiranHead.Height += m_grpSyosaiHeight - 20
            Me.pnlItiranJoken.Height += m_grpSyosaiHeight - 20
        Else
            Me.grpJokenSyosai.Height = 20
            Me.pnlItiranHead.Height -= m_grpSyosaiHeight - 20
            Me.pnlItiranJoken.Height -= m_grpSyosaiHeight - 20
        End If
    End Sub

    ''' <summary>
    ''' The expense flag opens the three account-code inputs and locks the stock and lot settings.
    ''' Unchecking clears those codes and the auxiliary-code flag, and unlocks the stock and lot
    ''' settings again.
    ''' </summary>
    Private Sub chkSyokeihiFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSyokeihiFl.CheckedChanged
        If chkSyokeihiFl.Checked = True Then
            Me.txtYayoiKariKmk.ReadOnly = False
            Me.txtYayoiKariKmk.TabStop = True
            Me.txtBugyoKariKmk.ReadOnly = False
            Me.txtBugyoKariKmk.TabStop = True
            Me.txtDaijinKariKmk.ReadOnly = False
            Me.txtDaijinKariKmk.TabStop = True
            Me.chkKariHjoFl.Enabled = True
            Me.chkKariHjoFl.BackColor = Color.Transparent

            ' An expense item is forced to 不要 (value 0). Its warehouse code is cleared and the
            ' combo becomes read-only.
            cboZaikoYouhi.SelectedIndex = MstDef.GetValListIdx(m_listZaikoYouhi, 0)
            Me.cboZaikoYouhi.ReadOnly = True
            Me.cboZaikoYouhi.TabStop = False
            txtSoukoCd.Text = ""
            ' Forcing a normal product raises radSiyoOn_CheckedChanged when the lot radio was on,
            ' which restores the default cost methods before Panel7 is locked.
            radLotFl_Normal.Checked = True
            With Me.Panel7
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End With

        Else
            Me.txtYayoiKariKmk.Text = ""
            Me.txtYayoiKariKmk.ReadOnly = True
            Me.txtYayoiKariKmk.TabStop = False
            Me.txtBugyoKariKmk.Text = ""
            Me.txtBugyoKariKmk.ReadOnly = True
            Me.txtBugyoKariKmk.TabStop = False
            Me.txtDaijinKariKmk.Text = ""
            Me.txtDaijinKariKmk.ReadOnly = True
            Me.txtDaijinKariKmk.TabStop = False
            Me.chkKariHjoFl.Enabled = False
            Me.chkKariHjoFl.Checked = False
            Me.chkKariHjoFl.BackColor = CtlDef.lockedBackColor
            Me.cboZaikoYouhi.ReadOnly = False
            Me.cboZaikoYouhi.TabStop = True
            With Me.Panel7
                .Enabled = True
                .BackColor = Color.Transparent
            End With
        End If

        ' Called directly so that the auxiliary-code inputs always follow the new state, even when
        ' chkKariHjoFl's Checked value did not change and its event did not fire.
        chkKariHjoFl_CheckedChanged(chkKariHjoFl, Nothing)

        ' Unlike the ModifiedChanged handler, this marks the record edited whatever lblMode shows.
        SubChangeMode(MyMode.KobetuEditChanged)

    End Sub

    ''' <summary>
    ''' Opens or clears and locks the three auxiliary-code inputs to match the flag, then marks the
    ''' record edited.
    ''' </summary>
    Private Sub chkKariHjoFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKariHjoFl.CheckedChanged
        If chkKariHjoFl.Checked = True Then
            Me.txtYayoiKariHjo.ReadOnly = False
            Me.txtYayoiKariHjo.TabStop = True
            Me.txtBugyoKariHjo.ReadOnly = False
            Me.txtBugyoKariHjo.TabStop = True
            Me.txtDaijinKariHjo.ReadOnly = False
            Me.txtDaijinKariHjo.TabStop = True
        Else
            Me.txtYayoiKariHjo.Text = ""
            Me.txtYayoiKariHjo.ReadOnly = True
            Me.txtYayoiKariHjo.TabStop = False
            Me.txtBugyoKariHjo.Text = ""
            Me.txtBugyoKariHjo.ReadOnly = True
            Me.txtBugyoKariHjo.TabStop = False
            Me.txtDaijinKariHjo.Text = ""
            Me.txtDaijinKariHjo.ReadOnly = True
            Me.txtDaijinKariHjo.TabStop = False
        End If

        SubChangeMode(MyMode.KobetuEditChanged)

    End Sub


    ''' <summary>
    ''' Sets list column visibility from the user's selection. Columns 2 to 4 are never touched.
    ''' </summary>
    Private Sub SetColumnHyoji_Itiran()
        With spdMaster.ActiveSheet
            Dim select_index As Integer = 0
            For i As Integer = 0 To .ColumnCount - 1
                If 2 <= i AndAlso i <= 4 Then
                    '番号～名前非表示対応
                    Continue For
                End If
                Dim j As Integer

                Dim offFlg As Boolean = False
                ' Columns found in m_itiranColHyojiOff are skipped, so their current visibility
                ' stays as it is.
                For j = 0 To m_itiranColHyojiOff.Count - 1
                    If i = m_itiranColHyojiOff(j).itemId Then
                        offFlg = True
                        Exit For
                    End If
                Next

                If offFlg = True Then
                    Continue For
                End If

                Dim visFlg As Boolean
                visFlg = False
                ' select_index stays 0, so this test only checks that the selection is not empty.
                ' A column is shown only when its index appears as an itemId.
                If (select_index < m_itiranColSelect.Count) Then
                    For j = 0 To m_itiranColSelect.Count - 1
                        If i = m_itiranColSelect(j).itemId Then
                            visFlg = True
                            Exit For
                        End If
                    Next j
                End If

                '項目51が選択されている場合、関連列も表示対象
                If (52 <= i AndAlso i <= 55) Then
                    ' Columns 52 to 55 follow item 51. For example, column 53 is shown when item
                    ' 51 is selected, even if 53 itself is not.
                    For j = 0 To m_itiranColSelect.Count - 1
                        If m_itiranColSelect(j).itemId = 51 Then
                            visFlg = True
                            Exit For
                        End If
                    Next j
                End If

                ' Every column that reaches this line is either shown or hidden here, so earlier
                ' visibility is overwritten.
                .Columns(i).Visible = visFlg
            Next i
        End With
    End Sub

End Class
