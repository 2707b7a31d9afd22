' Builds and runs the startup of an account-detail dialog and handles its form-level events. The
' constructor calls MyInitialize, which reads the record selected by g_nDenBnrIdx and g_nKmkLstIdx
' in DenBnrRecords. It filters the two ToriskKbn combos, fills labels and inputs, hides the
' department controls when the department-use setting is off, and locks the panel when editing is
' not allowed. Load restores and FormClosing saves window placement in the ini file at
' FK01.gstrMyPgIniFullPath. The shared handlers route dropdown clicks to F4 key handlers and show
' help text when a control gets focus.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class AccountDetailForm
    Inherits System.Windows.Forms.Form

    '--- 定数定義 ----------------------------------------
    '--- メンバー変数 ------------------------------------
    Private m_CanEdit As Boolean = False        '編集可能モードフラグ

    ''' <summary>
    ''' Any failure, whether an exception or an error message from MyInitialize, is shown to the
    ''' user and leaves DialogResult set to Abort, so the caller can tell that the dialog was not
    ''' set up.
    ''' </summary>
    Public Sub New(ByVal PI_CanEdit As Boolean)

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。

        '-- 初期化処理 --
        Dim strErrMsg As String = ""
        Try
            ' The Integer result is ignored; success is judged only by whether the message was
            ' filled in.
            MyInitialize(PI_CanEdit, strErrMsg)

        Catch ex As Exception
            ' GetFrame(0) of a trace taken here names this constructor, not the method that threw,
            ' so the message shows the form type and "New" next to the exception text.
            Dim exTrace = New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                    exTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                    exTrace.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    '-- 初期化処理 --
    Private Function MyInitialize(ByVal PI_CanEdit As Boolean,
            ByRef PO_ErrMsg As String) As Integer

        ' Preset to -255 so that every Exit Function below returns failure; only reaching the end
        ' of the Try sets 0.
        MyInitialize = -255

        Try

            PO_ErrMsg = ""

            'ショートカット初期化
            txtFusenMoji.ContentAlignment = ContentAlignment.TopLeft
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then Exit Function
            'Validate処理関連の初期化
            If SetStaticCombo(PO_ErrMsg) <> 0 Then Exit Function
            '奉行フラグによる項目・区分の設定
            Dim typYukoDt = JudgeYuko_HjoFl_And_ToriskKbn(g_nTenkiKbn, g_nDenBnrIdx, DenBnrRecords(CInt(g_nDenBnrIdx)).KmkLst(g_nKmkLstIdx).DENKU_CD)
            With cboKariToriskKbn
                ' An item stays usable only when its Tag equals a value in the allowed list. For
                ' example, with a list of {0, 2}, items tagged 0 and 2 stay visible and enabled,
                ' and an item tagged 1 is hidden and disabled.
                For ix As Integer = 0 To .Items.Count - 1   '借方取引先区分
                    Dim Yuko As Boolean = False
                    For jx As Integer = 0 To typYukoDt.KariToriskKbnLst.Count - 1 '借方取引先区分リスト
                        If CInt(.Items(ix).Tag) = CInt(typYukoDt.KariToriskKbnLst(jx)) Then
                            Yuko = True
                            Exit For
                        End If
                    Next
                    With .Items(ix)
                        .Enabled = Yuko
                        .Visible = Yuko
                    End With
                Next
            End With
            ' Same filtering as above, applied to the KasiToriskKbn combo with its own allowed
            ' list.
            With cboKasiToriskKbn
                For ix As Integer = 0 To .Items.Count - 1   '貸方取引先区分
                    Dim Yuko As Boolean = False
                    For jx As Integer = 0 To typYukoDt.KasiToriskKbnLst.Count - 1 '貸方取引先区分リスト
                        If CInt(.Items(ix).Tag) = CInt(typYukoDt.KasiToriskKbnLst(jx)) Then
                            Yuko = True
                            Exit For
                        End If
                    Next
                    With .Items(ix)
                        .Enabled = Yuko
                        .Visible = Yuko
                    End With
                Next
            End With

            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                Me.lblBmnSiyo.Text = "有り"
            Else
                Me.lblBmnSiyo.Text = "無し"
            End If
            Select Case g_nTenkiKbn
                Case genmTenkiKbn.Denpyo    '伝票転記
                    Me.lblTenkiKbn.Text = "伝票転記"

                Case genmTenkiKbn.DayGrp    '日別転記
                    Me.lblTenkiKbn.Text = "日別転記"

                Case genmTenkiKbn.ToriskGrp '取引先別転記
                    Me.lblTenkiKbn.Text = "取引先別転記"

                Case genmTenkiKbn.Total '合計転記
                    Me.lblTenkiKbn.Text = "合計転記"

                Case Else   '無効な値
                    Me.lblTenkiKbn.Text = ""

            End Select

            With DenBnrRecords(CInt(g_nDenBnrIdx))
                With .KmkLst(g_nKmkLstIdx)
                    lblDenkuCd.Text = .DENKU_CD
                    lblDenkuRm.Text = .C06_DENKU_RM
                End With

                lblDenBnrNm.Text = .DEN_BNR_NM

                With .KmkLst(g_nKmkLstIdx)
                    Select Case .C06_GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Kake     '掛取引
                            lblGenkakeFl.Text = "掛"

                        Case FKDef.genmGenKakeFl.Cash     '現金取引
                            lblGenkakeFl.Text = "現金"

                        Case FKDef.genmGenKakeFl.Mae  '前受/前払
                            ' A nonzero C06_MUKE_FUGO selects the "前受" label, and zero selects
                            ' "前払".
                            If .C06_MUKE_FUGO <> 0 Then
                                '前受金マイナス（→貸記）なら"前受"表示
                                lblGenkakeFl.Text = "前受"
                            Else
                                '前受金プラス（→借記）なら"前払"表示
                                lblGenkakeFl.Text = "前払"
                            End If

                        Case Else   '無効な値
                            lblGenkakeFl.Text = ""

                    End Select
                End With
            End With
            'GetCtrlData
            With DenBnrRecords(CInt(g_nDenBnrIdx)).KmkLst(g_nKmkLstIdx)     'パフォーマンス向上のため

                '-勘定科目-

                chkKariBmnFl.Checked = (.KARI_BMN_FL <> 0)      '借方部門フラグ
                ' The handler is called directly so the dependent controls match the flag even
                ' when the assignment leaves Checked unchanged and no event fires; it receives
                ' Nothing for e. It runs before the code text is loaded.
                chkKariBmnFl_CheckedChanged(chkKariBmnFl, Nothing)
                txtKariBmnCd.Text = .KARI_BMN           '借方部門コード
                DebitAccountCodeText.Text = .KARI_KMK           '借方科目コード
                chkKariBunFl.Checked = (.KARI_BUN_FL <> 0)      '借方分コード１フラグ
                chkKariBunFl_CheckedChanged(chkKariBunFl, Nothing)
                txtKariBunKmkCd1.Text = .KARI_BUN_KMK1      '借方分科目１
                txtKariBunKmkCd2.Text = .KARI_BUN_KMK2      '借方分科目２
                chkKariHjoFl.Checked = (.KARI_HJO_FL <> 0)      '借方補助科目フラグ
                ' The stored value is used here as an item index, while visibility was set by Tag,
                ' so this check relies on each item's position matching its Tag. A value beyond
                ' the item count throws and is reported through the Catch below.
                If (cboKariToriskKbn.Items(.KARI_TORISK_KBN).Visible) Then
                    cboKariToriskKbn.SelectedIndex = .KARI_TORISK_KBN        '借方取引先区分
                Else
                    ' The message carries the transfer kind, the DENKU_CD and the rejected value,
                    ' and the Exit Function returns -255 with the dialog left half-filled.
                    PO_ErrMsg = "システムエラーです。" & vbNewLine & _
                                "仕訳マスタの借方取引先区分に、設定不可能な値が設定されています。" & vbNewLine & _
                                String.Format("（転記種類＝{0}、伝区コード＝'{1}'、借方取引先区分＝{2}）", CInt(g_nTenkiKbn), .DENKU_CD, CInt(.KARI_TORISK_KBN))
                    Exit Function
                End If

                chkKasiBmnFl.Checked = (.KASI_BMN_FL <> 0)      '貸方部門フラグ
                chkKasiBmnFl_CheckedChanged(chkKasiBmnFl, Nothing)
                txtKasiBmnCd.Text = .KASI_BMN           '貸方部門コード
                CreditAccountCodeText.Text = .KASI_KMK           '貸方科目コード
                chkKasiBunFl.Checked = (.KASI_BUN_FL <> 0)      '貸方分コード１フラグ
                chkKasiBunFl_CheckedChanged(chkKasiBunFl, Nothing)
                CreditSubAccountCode1Text.Text = .KASI_BUN_KMK1      '貸方分科目１
                CreditSubAccountCode2Text.Text = .KASI_BUN_KMK2      '貸方分科目２
                chkKasiHjoFl.Checked = (.KASI_HJO_FL <> 0)      '貸方補助科目フラグ
                ' Same index-as-Tag check for the credit-side combo, with its own error text.
                If (cboKasiToriskKbn.Items(.KASI_TORISK_KBN).Visible) Then
                    cboKasiToriskKbn.SelectedIndex = .KASI_TORISK_KBN        '貸方取引先区分
                Else
                    PO_ErrMsg = "システムエラーです。" & vbNewLine & _
                                "仕訳マスタの貸方取引先区分に、設定不可能な値が設定されています。" & vbNewLine & _
                                String.Format("（転記種類＝{0}、伝区コード＝'{1}'、貸方取引先区分＝{2}）", CInt(g_nTenkiKbn), .DENKU_CD, CInt(.KASI_TORISK_KBN))
                    Exit Function
                End If

            End With
            With DenBnrRecords(CInt(g_nDenBnrIdx)).KmkLst(g_nKmkLstIdx)
                txtTekiyou.Text = .Description              '摘要
                Select Case .FUSEN_COLOR
                    ' Values 1 to 5 map directly to the combo index, for example 3 selects index
                    ' 3. Any other value, such as 0 or 7, selects index 0.
                    Case 1 To 5
                        cboFusenColor.SelectedIndex = .FUSEN_COLOR        '付箋色
                    Case Else
                        '1～5以外（未設定など）
                        cboFusenColor.SelectedIndex = 0         'なし
                End Select
                txtFusenMoji.Text = .FUSEN_MOJI        '付箋文字

            End With

            '//部門使用フラグが「無し」の時は部門フラグは無条件にオフとする
            If (FK01.gunySIWAKE_BMN <> FKDef.genmSiwakeBmn.Ari) Then
                With chkKariBmnFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                With txtKariBmnCd
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With

                With chkKasiBmnFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                With txtKasiBmnCd
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
            End If

            '奉行の部門、項目表示項目の設定
            SetVisible_HjoFl_And_ToriskKbn(typYukoDt)

            '分コード１扱いの項目を判別
            Dim DispKbn As enmBunKmkDisp = enmBunKmkDisp.None
            ' Both kinds start as None, and DENKU_CD codes not listed below keep that value.
            Dim BunKmkKbn As enmBunKmkType = enmBunKmkType.None
            ' The DENKU_CD picks which side shows the extra code fields and which label kind they
            ' get. For example, "310" gives Kasi with Koza, and "611" (unlisted) leaves None/None.
            Select Case DenBnrRecords(CInt(g_nDenBnrIdx)).KmkLst(g_nKmkLstIdx).DENKU_CD
                Case "610", "680", "61W", "61X" '預り金(源泉税)、預金利息、預金(流動-普通)、預金(流動-当座)
                    DispKbn = enmBunKmkDisp.Kari        '表示対象は借方
                    BunKmkKbn = enmBunKmkType.Koza      '分コード１の名称は「口座」
                Case "310", "313", "380", "383" '現金(照合無し)、現金(照合有り)、現金整理(借方・照合無し)、現金整理(借方・照合有り)
                    DispKbn = enmBunKmkDisp.Kasi        '表示対象は貸方
                    BunKmkKbn = enmBunKmkType.Koza      '分コード１の名称は「口座」
                Case "311", "381"   '普通預金、普通預金(仮払金)
                    DispKbn = enmBunKmkDisp.Kari        '表示対象は借方
                    BunKmkKbn = enmBunKmkType.Koza      '分コード１の名称は「口座」
                ' For this group of codes neither variable is changed in any branch, so
                ' SetBunKmkVisible receives None/None for them.
                Case "510", "513", "961", "991", "520", "523", "971", "530", "533", "981", "992" '仮払消費税(積上)、仮払消費税(積上)1、未収収益、未収消費税(積上)、仮払消費税(積上)、仮払消費税(積上)1、未払収益、未払消費税(積上)、仮受消費税(積上)、仮受消費税(積上)1、前受収益、前受消費税(積上)
                    Select Case g_nTenkiKbn
                        Case genmTenkiKbn.Denpyo    '伝票転記
                            '処理なし
                    End Select
            End Select
            '==== 帳票-予備項目 表示／非表示・項目名設定 ============================
            Call SetBunKmkVisible(DispKbn, BunKmkKbn)

            ' The OK button starts disabled.
            btnOk.Enabled = False

            ' This is called only after every control under pnlKmk has received its loaded value,
            ' so it sees the fully initialized panel.
            InitChildCtrlModified(pnlKmk)

            '-- 編集可能モードの制御 --
            '   ※フォームに直接配置したボタンを除く全てのコントロール
            m_CanEdit = PI_CanEdit
            ' Only controls inside pnlKmk are disabled; buttons placed directly on the form stay
            ' usable.
            If (Not m_CanEdit) Then
                'フォームに直接配置したボタンを除く全てのコントロールを制御する
                Call SetChildCtrlEnabled(CType(pnlKmk, Control), False)
            End If

            '関数正常終了
            MyInitialize = 0

        Catch exExcept As Exception
            Dim exTrace = New StackTrace()
            PO_ErrMsg = exExcept.Message & vbNewLine & vbNewLine & _
                    exTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                    exTrace.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Placement is restored only when the WindowState entry can be read and is numeric. A failed
    ''' read or a non-numeric value skips that entry and keeps the designer value.
    ''' </summary>
    Private Sub AccountDetailForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""
        Dim WinStsBuf As String = ""
        Try
            '-- ウィンドウサイズを復元 --
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", WinStsBuf) = 0 _
                    AndAlso IsNumeric(WinStsBuf) Then
                ' The saved value is the numeric enum written by FormClosing through CStr.
                Select Case CInt(WinStsBuf)
                    ' A saved Minimized state restores nothing, so the form opens with its
                    ' designer placement rather than minimized.
                    Case Windows.Forms.FormWindowState.Minimized
                        '（処理なし）

                    Case Windows.Forms.FormWindowState.Maximized
                        '-- 最大化 --
                        Me.WindowState = FormWindowState.Maximized
                    ' Each of the four bounds is read and applied on its own, so one missing key
                    ' does not block the others.
                    Case Else
                        '-- ウィンドウサイズを復元 --
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", WinStsBuf) = 0 _
                                AndAlso IsNumeric(WinStsBuf) Then Me.Left = CInt(WinStsBuf)
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", WinStsBuf) = 0 _
                                AndAlso IsNumeric(WinStsBuf) Then Me.Top = CInt(WinStsBuf)
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", WinStsBuf) = 0 _
                                AndAlso IsNumeric(WinStsBuf) Then Me.Width = CInt(WinStsBuf)
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", WinStsBuf) = 0 _
                                AndAlso IsNumeric(WinStsBuf) Then Me.Height = CInt(WinStsBuf)
                End Select
            End If

        Catch ex As Exception
            Dim exTrace = New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                    exTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                    exTrace.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                ' The form is shown first so the message box appears over a visible window.
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Disabling the form signals busy work with a wait cursor and the progress animation, and
    ''' re-enabling ends both.
    ''' </summary>
    Private Sub AccountDetailForm_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If (Me.Enabled) Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub AccountDetailForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape closes the form only while Cancel is enabled. Focus moves to the button
                ' first, so the current editor loses focus before Close runs.
                If (btnCancel.Enabled) Then
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If

            Case Keys.F5
                ' F5 acts as the OK button, but only while it is enabled, and takes focus from the
                ' current editor before SubOkSyori runs.
                If (btnOk.Enabled) Then
                    e.Handled = True
                    btnOk.Focus()
                    SubOkSyori()
                End If

            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' All five entries are written on every close. When maximized, the saved bounds are the
    ''' maximized ones, but Load ignores them for the Maximized state. Exceptions are swallowed so
    ''' that closing is never blocked.
    ''' </summary>
    Private Sub AccountDetailForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            '-- ウィンドウサイズを保存 --
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        Catch ex As Exception
        End Try

    End Sub


    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtKariBmnCd.DropDownOpening, DebitAccountCodeText.DropDownOpening, _
            txtKariBunKmkCd1.DropDownOpening, txtKariBunKmkCd2.DropDownOpening, txtKasiBmnCd.DropDownOpening, CreditAccountCodeText.DropDownOpening, _
            CreditSubAccountCode1Text.DropDownOpening, CreditSubAccountCode2Text.DropDownOpening
        ' The built-in dropdown is cancelled, and the control's own KeyDown handler is run with a
        ' made-up F4 key, so clicking the dropdown acts the same as pressing F4.
        e.Cancel = True
        Dim F4 As KeyEventArgs = New KeyEventArgs(Keys.F4)
        ' The sender is matched by control Name. The handlers for DebitAccountCodeText and the
        ' Credit* fields carry the txtKari/txtKasi names.
        Select Case CType(sender, Control).Name
            Case txtKariBmnCd.Name
                txtKariBmnCd_KeyDown(sender, F4)

            Case txtKasiBmnCd.Name
                txtKasiBmnCd_KeyDown(sender, F4)

            Case DebitAccountCodeText.Name
                txtKariKmkCd_KeyDown(sender, F4)

            Case CreditAccountCodeText.Name
                txtKasiKmkCd_KeyDown(sender, F4)

            Case txtKariBunKmkCd1.Name
                txtKariBunKmkCd1_KeyDown(sender, F4)

            Case txtKariBunKmkCd2.Name
                txtKariBunKmkCd2_KeyDown(sender, F4)

            Case CreditSubAccountCode1Text.Name
                txtKasiBunKmkCd1_KeyDown(sender, F4)

            Case CreditSubAccountCode2Text.Name
                txtKasiBunKmkCd2_KeyDown(sender, F4)

        End Select
    End Sub

    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles btnOk.GotFocus, btnCancel.GotFocus, _
            txtDenpyoFl.GotFocus, txtDenpyoNo.GotFocus, txtDenpyoYmd.GotFocus, chkKariHjoFl.GotFocus, chkKariBmnFl.GotFocus, _
            txtKariJigyo.GotFocus, txtTekiyou.GotFocus, txtKariZeiKeisan.GotFocus, txtKariZei.GotFocus, txtKasiZeiKeisan.GotFocus, txtKasiZei.GotFocus, _
            chkKariBunFl.GotFocus, DebitAccountCodeText.GotFocus, txtKariBunKmkCd1.GotFocus, txtKariBmnCd.GotFocus, txtKariBunKmkCd2.GotFocus, txtKasiBmnCd.GotFocus, _
            CreditSubAccountCode2Text.GotFocus, CreditSubAccountCode1Text.GotFocus, CreditAccountCodeText.GotFocus, chkKasiBunFl.GotFocus, _
            chkKasiBmnFl.GotFocus, chkKasiHjoFl.GotFocus, CreditBusinessText.GotFocus, txtKasiZeiKbn.GotFocus, _
            txtKasiGak.GotFocus, txtKariZeiKbn.GotFocus, txtKariGak.GotFocus, txtBmnType.GotFocus, _
            cboKasiToriskKbn.GotFocus, cboFusenColor.GotFocus, txtFusenMoji.GotFocus, cboKariToriskKbn.GotFocus

        '------------------------------
        'フォーカスを受け取った時の処理
        '------------------------------
        Dim sCtrlName As String = CType(sender, Control).Name

        ' The help text is chosen from the focused control's Name.
        ShowSetumei(sCtrlName)

        ' The type is matched by name string. When a value is present, the selection covers the
        ' fifth and sixth characters, starting at offset 4 with length 2.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If IsNothing(.Value) = False Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If

    End Sub

End Class
