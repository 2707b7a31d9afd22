' Sets up this voucher entry form and saves its layout. On Load, the window state and position are
' read back from the program's INI file under the form's name, and FormClosing writes the same
' five keys back. Toggling Enabled switches between a wait cursor with the progress animation and
' the normal cursor. F5 and Escape drive the OK and Cancel buttons. MyInitialize fills the account
' panel from _voucherBanners(g_nDenBnrIdx).AccountList(g_nKmkLstIdx), then narrows what can be
' edited using g_nTenkiKbn, the trimmed DENKU_CD, FK01.gunySIWAKE_BMN and PI_CanEdit.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class VoucherEntryForm
    Inherits System.Windows.Forms.Form

#Region "Const"
#End Region

    ''' <summary>
    ''' Disabling the form shows the wait cursor and starts the progress animation, and re-enabling
    ''' reverses both, so callers signal a busy period just by toggling Enabled.
    ''' </summary>
    Private Sub FRM_C81_002_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Enabled Then
            Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' Each key acts only while its button is enabled. Focus moves to the button before acting, so
    ''' the control being edited loses focus before SubOkSyori runs or the form closes.
    ''' </summary>
    Private Sub FRM_C81_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                If btnOk.Enabled Then
                    ' Marking the key handled stops it from being processed further once the
                    ' shortcut has acted.
                    e.Handled = True
                    btnOk.Focus()
                    SubOkSyori()
                End If
            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If
        End Select
    End Sub

#Region "Load/Closing"
    ''' <summary>
    ''' Every value is applied only when Com05_IniGet returns 0 and the text is numeric; otherwise
    ''' the designer value stays. A saved Minimized state is ignored and Maximized is restored
    ''' without position. Any other number restores Left, Top, Width and Height one key at a time;
    ''' for example, WindowState "0" with GamenLeft "120" sets Left to 120 even if GamenTop is
    ''' missing.
    ''' </summary>
    Private Sub FRM_C81_002_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strRtn As String = ""
        Dim strBuf As String = ""

        Try
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 Then
                If IsNumeric(strBuf) = True Then
                    Select Case (CInt(strBuf))
                        Case (FormWindowState.Minimized)
                            ' 最小化状態は復元しない
                        Case (FormWindowState.Maximized)
                            Me.WindowState = FormWindowState.Maximized

                        Case Else
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 Then
                                If IsNumeric(strBuf) = True Then
                                    Me.Left = CInt(strBuf)
                                End If

                            End If

                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 Then
                                If IsNumeric(strBuf) = True Then
                                    Me.Top = CInt(strBuf)
                                End If

                            End If

                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 Then
                                If IsNumeric(strBuf) = True Then
                                    Me.Width = CInt(strBuf)
                                End If
                            End If

                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 Then
                                If IsNumeric(strBuf) = True Then
                                    Me.Height = CInt(strBuf)
                                End If
                            End If

                    End Select
                End If

            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message carries the exception text plus the declaring
            ' type and method name.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf &
                 sf.GetMethod.ReflectedType.ToString & vbCrLf &
                 sf.GetMethod.Name
        Finally
            ' strRtn is non-empty only after an exception. The form is shown first so the message
            ' box appears over a visible window.
            If strRtn <> "" Then
                Me.Show()
                '20170219
                MessageBox.Show(strRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' WindowState is stored as its integer value, and the bounds are whatever the form reports at
    ''' closing time, even when it is maximized. Any exception is discarded so an INI write failure
    ''' cannot stop the form from closing.
    ''' </summary>
    Private Sub FRM_C81_002_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns -255 unless every step completes, and 0 on success. A nonzero result from
    ''' SetShortcutsAll or SetStaticCombo exits early with their text in PO_ErrMsg; an exception
    ''' puts its message and the method name there. When PI_CanEdit is False the whole panel is
    ''' disabled at the end.
    ''' </summary>
    Private Function MyInitialize(ByVal PI_CanEdit As Boolean, ByRef PO_ErrMsg As String) As Int32
        ' Preset failure code, so every Exit Function and the Catch path report -255.
        MyInitialize = -255

        Try
            PO_ErrMsg = ""

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' コントロール初期設定

            txtMemo.ContentAlignment = ContentAlignment.TopLeft

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' ショートカットキーの設定
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then Exit Function

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' コンボボックスのリスト設定
            If SetStaticCombo(PO_ErrMsg) <> 0 Then Exit Function

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' 上段各ラベルの設定
            '''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' 部門利用ラベル設定'20170206
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                ' Shows whether department entry is in use, the same setting that later hides the
                ' department controls.
                lblBmnSiyo.Text = "有り"
            Else
                lblBmnSiyo.Text = "無し"
            End If
            '''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' メイン画面の転記区分より設定
            Dim stxtKariEnable As Boolean
            Dim stxtKariBmnEnable As Boolean
            Dim stxtKasiEnable As Boolean
            Dim stxtKasiBmnEnable As Boolean
            Dim sBunKmkDisp As enmBunKmkDisp '分割科目表示区分
            Dim sBunKmkType As enmBunKmkType '分割科目仕訳タイプ
            ' Any transfer category not listed leaves the label blank rather than failing.
            Select Case g_nTenkiKbn
                Case genmTenkiKbn.Denpyo
                    lblTenkiKbn.Text = "伝票転記"
                Case genmTenkiKbn.DayGrp
                    lblTenkiKbn.Text = "日別転記"
                Case genmTenkiKbn.ToriskGrp
                    lblTenkiKbn.Text = "取引先別転記"
                Case genmTenkiKbn.Total
                    lblTenkiKbn.Text = "合計転記"
                Case Else
                    lblTenkiKbn.Text = ""
            End Select
            '''''''''''''''''''''''''''''''''''''''''''''''''''''
            With _voucherBanners(g_nDenBnrIdx)
                ' An index outside the banner or account list raises an exception, which the Catch
                ' turns into PO_ErrMsg with the -255 result.
                With .AccountList(g_nKmkLstIdx)
                    ' 伝区コード
                    lblDenkuCd.Text = .DENKU_CD
                    ' 伝区略名
                    lblDenkuRm.Text = .C06_DENKU_RM
                End With

                '' 伝番名称
                lblDenBnrNm.Text = .VoucherBannerName

                ' 現預掛区分
                With .AccountList(g_nKmkLstIdx)
                    Select Case .C06_GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Kake
                            lblGenkakeFl.Text = "掛"
                        Case FKDef.genmGenKakeFl.Cash
                            lblGenkakeFl.Text = "現金"
                        Case FKDef.genmGenKakeFl.Mae
                            ' An advance entry reads 前受 when C06_MUKE_FUGO is nonzero and 前払 when
                            ' it is zero.
                            If .C06_MUKE_FUGO <> 0 Then
                                lblGenkakeFl.Text = "前受"
                            Else
                                lblGenkakeFl.Text = "前払"
                            End If
                        Case Else
                            lblGenkakeFl.Text = ""
                    End Select
                End With
            End With
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' 科目情報を設定
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            With _voucherBanners(g_nDenBnrIdx).AccountList(g_nKmkLstIdx)
                ' 借方科目
                DebitAccountCode.Text = .KARI_KMK
                ' 補助科目フラグ
                chkKariHjoFl.Checked = (.KARI_HJO_FL <> 0)
                ' 補助科目
                chkKariHjoFl_CheckedChanged(chkKariHjoFl, Nothing)
                ' Each CheckedChanged handler is called directly with Nothing as its EventArgs,
                ' right after Checked is set and before the related text is loaded, so these
                ' handlers must not read e.
                DebitAuxiliaryText.Text = .KARI_HJO
                ' 分割仕訳フラグ
                chkKariBunFl.Checked = (.KARI_BUN_FL <> 0)
                ' 分割仕訳関連
                chkKariBunFl_CheckedChanged(chkKariBunFl, Nothing)
                txtKariBunKmk1.Text = .KARI_BUN_KMK1
                txtKariBunKmk2.Text = .KARI_BUN_KMK2
                ' 部門コード（複数）
                chkKariBmnFl.Checked = (.KARI_BMN_FL <> 0)
                ' 部門コード（複数）
                chkKariBmnFl_CheckedChanged(chkKariBmnFl, Nothing)     '20170109
                txtKariBmn.Text = .KARI_BMN
                ' 借方税区分
                Select Case Trim(.DENKU_CD)
                    ' The debit tax class is editable only for these trimmed codes. For any other
                    ' code it is read-only, skipped by Tab and blanked, so the stored KARI_ZEIKBN
                    ' is not shown.
                    Case "611", "617", "618", "681", "687", "61Y", "61Z"
                        txtKariZeiKbn.ReadOnly = False
                        txtKariZeiKbn.TabStop = True
                        txtKariZeiKbn.Text = .KARI_ZEIKBN
                    Case Else
                        txtKariZeiKbn.ReadOnly = True
                        txtKariZeiKbn.TabStop = False
                        txtKariZeiKbn.Text = ""
                End Select

                '-----通常仕訳の場合------'20170412
                Select Case Trim(.DENKU_CD)
                    Case "995", "996", "997"
                        ' The debit zero-tax checkbox appears only for codes 995 to 997; elsewhere
                        ' it is hidden, disabled and unchecked, whatever KARI_ZEI_ZERO_FL holds.
                        chkKariZeiZero.Visible = True
                        chkKariZeiZero.Enabled = True
                        chkKariZeiZero.Checked = (.KARI_ZEI_ZERO_FL <> 0)
                    Case Else
                        chkKariZeiZero.Visible = False
                        chkKariZeiZero.Enabled = False
                        chkKariZeiZero.Checked = False
                End Select

                ' 貸方科目
                CreditAccountCode.Text = .KASI_KMK
                ' 補助科目フラグ
                chkKasiHjoFl.Checked = (.KASI_HJO_FL <> 0)
                ' 補助科目
                chkKasiHjoFl_CheckedChanged(chkKasiHjoFl, Nothing)
                ' The credit side repeats the debit pattern: set the flag, call its handler, then
                ' load the text.
                CreditAuxiliaryText.Text = .KASI_HJO
                ' 分割仕訳フラグ
                chkKasiBunFl.Checked = (.KASI_BUN_FL <> 0)
                ' 分割仕訳関連
                chkKasiBunFl_CheckedChanged(chkKasiBunFl, Nothing)
                txtKasiBunKmk1.Text = .KASI_BUN_KMK1
                txtKasiBunKmk2.Text = .KASI_BUN_KMK2
                ' 部門コード（複数）
                chkKasiBmnFl.Checked = (.KASI_BMN_FL <> 0)
                ' 部門コード（複数）
                chkKasiBmnFl_CheckedChanged(chkKasiBmnFl, Nothing)
                txtKasiBmn.Text = .KASI_BMN
                ' 貸方税区分
                Select Case Trim(.DENKU_CD)
                    ' The credit tax class uses its own code list but the same editable, read-only
                    ' and blank handling as the debit side.
                    Case "311", "317", "318", "381", "387"
                        txtKasiZeiKbn.ReadOnly = False
                        txtKasiZeiKbn.TabStop = True
                        txtKasiZeiKbn.Text = .KASI_ZEIKBN
                    Case Else
                        txtKasiZeiKbn.ReadOnly = True
                        txtKasiZeiKbn.TabStop = False
                        txtKasiZeiKbn.Text = ""
                End Select

                '-----通常仕訳の場合------'20170412
                Select Case Trim(.DENKU_CD)
                    ' The credit zero-tax checkbox appears only for codes 991 and 992.
                    Case "991", "992"
                        chkKasiZeiZero.Visible = True
                        chkKasiZeiZero.Enabled = True
                        chkKasiZeiZero.Checked = (.KASI_ZEI_ZERO_FL <> 0)
                    Case Else
                        chkKasiZeiZero.Visible = False
                        chkKasiZeiZero.Enabled = False
                        chkKasiZeiZero.Checked = False
                End Select

                ' 摘要
                DescriptionText.Text = .TEKIYOU
                ' 取引タイプ
                Select Case .TORI_TYPE
                    ' Stored values 1 to 3 are used directly as the combo index, which relies on
                    ' the list having at least four items. Any other value, such as 0 or 9,
                    ' selects the first entry.
                    Case 1 To 3
                        cboToriType.SelectedIndex = .TORI_TYPE
                    Case Else
                        cboToriType.SelectedIndex = 0
                End Select
                ' 製戻区分（ユーザーは操作しない）
                With cboSeiseimoto
                    ' Always shows the first entry, and the user cannot change it or tab to it.
                    .SelectedIndex = 0
                    .ReadOnly = True
                    .TabStop = False
                End With
                ' 付箋１
                Select Case (.FUSEN1)
                    ' The same pattern as the trade type with range 1 to 5: FUSEN1 = 3 selects
                    ' index 3, while FUSEN1 = 7 falls back to 0.
                    Case 1 To 5
                        cboFusen1.SelectedIndex = .FUSEN1
                    Case Else
                        cboFusen1.SelectedIndex = 0
                End Select
                ' 付箋２
                Select Case (.FUSEN2)
                    Case 1 To 5
                        cboFusen2.SelectedIndex = .FUSEN2
                    Case Else
                        cboFusen2.SelectedIndex = 0
                End Select
                ' 調製
                If .TYOUSEI = "yes" Then
                    ' Only the exact string "yes" selects index 1; anything else, including
                    ' Nothing, selects 0.
                    cboTyousei.SelectedIndex = 1
                Else
                    cboTyousei.SelectedIndex = 0
                End If
                ' メモ
                txtMemo.Text = .MEMO
            End With

            ''''''20170206
            If FK01.gunySIWAKE_BMN <> FKDef.genmSiwakeBmn.Ari Then
                '部門コード
                'chk部門１
                With chkKariBmnFl
                    ' This block runs after the flag handlers above, so it overrides whatever they
                    ' set: with department entry off, both department checkboxes and text boxes
                    ' end up unchecked or empty, disabled and hidden.
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                'txt部門１
                With txtKariBmn
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With

                'chk部門２
                With chkKasiBmnFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                'txt部門２
                With txtKasiBmn
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With

            End If


            ' 科目入力項目可否の取得 -----------------------------
            stxtKariEnable = True
            ' All four start enabled, and only daily or total transfer restricts them.
            stxtKariBmnEnable = True
            stxtKasiEnable = True
            stxtKasiBmnEnable = True
            Select Case g_nTenkiKbn
                Case genmTenkiKbn.DayGrp, genmTenkiKbn.Total  '日別転記・合計転記の場合
                    Select Case (_voucherBanners(g_nDenBnrIdx).AccountList(g_nKmkLstIdx).DENKU_CD.Trim)

                        ' For example, daily transfer with code "610" keeps both account fields
                        ' editable but locks departments, while code "995" locks all four.
                        Case "610", "611", "613", "614", "680", "681",
                             "683", "684", "61D", "61F", "61W", "61X",
                             "310", "311", "313", "314", "380", "381", "383", "384"
                            stxtKariBmnEnable = False
                            stxtKasiBmnEnable = False

                        Case Else
                            stxtKariEnable = False
                            stxtKariBmnEnable = False
                            stxtKasiEnable = False
                            stxtKasiBmnEnable = False
                    End Select
            End Select

            ' 画面への表示設定を行う-----------------------------------------------------
            Call SetHjoVisible(stxtKariEnable, stxtKariBmnEnable, stxtKasiEnable, stxtKasiBmnEnable)

            ' 分割科目表示区分・分割科目仕訳タイプの取得 -----------------------------
            sBunKmkDisp = enmBunKmkDisp.None
            sBunKmkType = enmBunKmkType.None
            ' Like the checks above, this code is compared after Trim. A code that matches no
            ' case leaves both settings at None.
            Select Case _voucherBanners(g_nDenBnrIdx).AccountList(g_nKmkLstIdx).DENKU_CD.Trim
                ' Example: code "313" falls into the next case, giving Kasi with AccountItem; code
                ' "995" matches none and leaves both at None.
                Case "610", "680", "61W", "61X" '20150116
                    sBunKmkDisp = enmBunKmkDisp.Kari
                    sBunKmkType = enmBunKmkType.AccountItem

                Case "310", "313", "380", "383" '20170110
                    sBunKmkDisp = enmBunKmkDisp.Kasi
                    sBunKmkType = enmBunKmkType.AccountItem

                Case "311", "381" '20170111
                    sBunKmkDisp = enmBunKmkDisp.Kari
                    sBunKmkType = enmBunKmkType.AccountItem
            End Select

            ' Applied after SetHjoVisible, so the split-account layout is set last.
            Call SetBunKmkVisible(sBunKmkDisp, sBunKmkType)

            ''':''OKボタン使用不能とする
            btnOk.Enabled = False
            ''':''エラーコントロールのカレントをフラットに設定する
            Call InitChildCtrlModified(pnlKmk)
            ''':''追加変更可能フラグセット
            m_CanEdit = PI_CanEdit

            ' With a read-only caller, every control under pnlKmk is disabled after loading, so
            ' the values stay visible but cannot be changed.
            If m_CanEdit = False Then
                '''''参照のみの場合、各コントロールを使用不能にする。
                Call SetChildCtrlEnabled(pnlKmk, False)
            End If

            ' Reached only when every step above succeeded.
            MyInitialize = 0


        Catch ex As Exception
            ' Frame 0 names MyInitialize itself, and the message goes back through PO_ErrMsg while
            ' the result stays -255.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        End Try
    End Function

End Class
