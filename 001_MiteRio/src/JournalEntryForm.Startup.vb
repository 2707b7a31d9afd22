' Builds and drives the dialog that shows and edits one journal-entry template, the account item
' picked by the global indices g_nDenBnrIdx and g_nKmkLstIdx inside VoucherCategories. The
' constructor calls MyInitialize, which fills read-only labels and the debit and credit fields
' from that item. It then works out which sub-account and breakdown controls apply, from the
' transfer kind g_nTenkiKbn and the item's DENKU_CD. Last, it locks the panel when editing is not
' allowed. Load and FormClosing restore and save the window state and geometry in the program's
' INI file under the form's Name.
Imports System.Drawing.Color
Imports MiteRio.MDL_Main
Imports MiteRio.CLS_C84_Daijin
Imports MiteRio.FKDef

Partial Public Class JournalEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set once from the constructor argument near the end of MyInitialize; False means the form is
    ''' browse-only and the controls in pnlKmk are disabled.
    ''' </summary>
    Dim m_CanEdit As Boolean = False

    ''' <summary>
    ''' Any error from initialisation is shown in a message box and DialogResult becomes Abort. The
    ''' caller can check that to tell a failed setup apart from a normal close.
    ''' </summary>
    Public Sub New(PI_CanEdit As Boolean)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""
        Try
            Call MyInitialize(PI_CanEdit, strErrMsg)

        Catch ex As Exception
            Dim stMsg As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stMsg.GetMethod().ReflectedType.ToString & vbCrLf & stMsg.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 on success and stays at -255 on any early exit or exception. The constructor looks
    ''' only at PO_ErrMsg, not at this return value, so a failing step must leave a message behind
    ''' to be reported.
    ''' </summary>
    Private Function MyInitialize(PI_CanEdit As Boolean, ByRef PO_ErrMsg As String) As Integer

        MyInitialize = -255

        Try


            'ErrMsg初期化
            PO_ErrMsg = ""

            Me.txtDensiBunsyo.ContentAlignment = ContentAlignment.TopLeft


            'ショートカットキー設定メソッド起動
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                Exit Function
            End If
            '固定コンボボックス設定メソッド起動
            If Me.SetStaticCombo(PO_ErrMsg) <> 0 Then
                Exit Function
            End If


            '■画面への表示(１つ１つ直してゆく)
            '部門使用の有無
            If FK01.gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                Me.lblBmnSiyo.Text = "有り"
            Else
                Me.lblBmnSiyo.Text = "無し"
            End If

            '転記区分
            Select Case g_nTenkiKbn
                Case genmTenkiKbn.Denpyo
                    Me.lblTenkiKbn.Text = "伝票転記"

                Case genmTenkiKbn.DayGrp
                    Me.lblTenkiKbn.Text = "日別転記"

                Case genmTenkiKbn.ToriskGrp
                    Me.lblTenkiKbn.Text = "取引先別転記"

                Case genmTenkiKbn.Total
                    Me.lblTenkiKbn.Text = "合計転記"

                Case Else
                    Me.lblTenkiKbn.Text = ""
            End Select


            '伝区CD(伝区CD＝Cの補助科目)
            '伝区仕訳摘要(伝区SK＝Cの補助科目の仕訳摘要)
            With VoucherCategories(g_nDenBnrIdx)
                With .AccountItems(g_nKmkLstIdx)
                    Me.lblDenkuCd.Text = .DENKU_CD
                    Me.lblDenkuRm.Text = .C06_DENKU_RM
                End With

                '伝票分類名
                Me.lblDenBnrNm.Text = .CategoryName

                '現金掛区分
                '現金掛仮区分
                With .AccountItems(g_nKmkLstIdx)
                    Select Case .C06_GENKAKE_FL
                        Case genmGenKakeFl.Kake
                            Me.lblGenkakeFl.Text = "掛"

                        Case genmGenKakeFl.Cash
                            Me.lblGenkakeFl.Text = "現金"

                        ' Advance entries share one flag value; a non-zero C06_MUKE_FUGO labels
                        ' the item as received in advance (前受), zero as paid in advance (前払).
                        Case genmGenKakeFl.Mae
                            If .C06_MUKE_FUGO <> 0 Then
                                Me.lblGenkakeFl.Text = "前受"
                            Else
                                Me.lblGenkakeFl.Text = "前払"
                            End If

                        Case Else
                            Me.lblGenkakeFl.Text = ""
                    End Select
                End With
            End With


            With VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx)
                '借方
                '科目部門
                Me.chkKariBmnFl.Checked = (.KARI_BMN_FL <> 0)
                chkKariBmnFl_CheckedChanged(Me.chkKariBmnFl, Nothing)
                Me.txtKariBmnCd.Text = .KARI_BMN
                Me.DebitAccountCode.Text = .KARI_KMK

                '分類
                Me.chkKariBunFl.Checked = (.KARI_BUN_FL <> 0)
                chkKariBunFl_CheckedChanged(Me.chkKariBunFl, Nothing)
                Me.txtKariBunKmkCd1.Text = .KARI_BUN_KMK1
                Me.txtKariBunKmkCd2.Text = .KARI_BUN_KMK2

                '補助科目
                Me.chkKariHjoFl.Checked = (.KARI_HJO_FL <> 0)
                chkKariHjoFl_CheckedChanged(Me.chkKariHjoFl, Nothing)
                Me.DebitSubAccountCode.Text = .KARI_HJO


                '貸方
                '科目部門
                Me.chkKasiBmnFl.Checked = (.KASI_BMN_FL <> 0)
                chkKasiBmnFl_CheckedChanged(Me.chkKasiBmnFl, Nothing)
                Me.txtKasiBmnCd.Text = .KASI_BMN
                Me.CreditAccountCode.Text = .KASI_KMK

                '分類
                Me.chkKasiBunFl.Checked = (.KASI_BUN_FL <> 0)
                chkKasiBunFl_CheckedChanged(Me.chkKasiBunFl, Nothing)
                Me.CreditBreakdownCode1Text.Text = .KASI_BUN_KMK1
                Me.CreditBreakdownCode2Text.Text = .KASI_BUN_KMK2

                '補助科目
                Me.chkKasiHjoFl.Checked = (.KASI_HJO_FL <> 0)
                chkKasiHjoFl_CheckedChanged(Me.chkKasiHjoFl, Nothing)
                Me.CreditSubAccountCode.Text = .KASI_HJO


                '仕訳摘要
                Me.SummaryText.Text = .TEKIYOU
                '付箋
                If 1 <= .FUSEN AndAlso .FUSEN <= 12 Then
                    Me.cboFusen.SelectedIndex = .FUSEN
                Else
                    Me.cboFusen.SelectedIndex = 0
                End If

                '伝票分章入力
                Me.txtDensiBunsyo.Text = .DENSI_BUNSYO

            End With


            '部門使わないのなら、非表示にする
            If FK01.gunySIWAKE_BMN <> genmSiwakeBmn.Ari Then

                'まとめて表示不可
                With Me.chkKariBmnFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With

                With Me.txtKariBmnCd
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With

                With Me.chkKasiBmnFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With

                With Me.txtKasiBmnCd
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With

            End If


            'ここから表示可能かどうかを判断する



            '仮に全部表示可とする
            '下で、使用不可の時に、そのようにする。
            Dim outHjoKariTkystk As Boolean = True '借方取引先可不可
            Dim outHjoKariKoza As Boolean = True '預金可不可
            Dim outHjoKasiTkystk As Boolean = True '貸方取引先
            Dim outHjo07 As Boolean = True '補助科目項目



            ' For daily and total transfers the trimmed code decides, e.g. " 610 " becomes "610":
            ' listed codes hide only the debit deposit and item-07 fields, and every other code
            ' hides all four. Slip and per-partner transfers hit no hiding branch.
            Select Case g_nTenkiKbn

                Case genmTenkiKbn.DayGrp, genmTenkiKbn.Total
                    Select Case VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx).DENKU_CD.Trim

                        Case "610", "611", "613", "614", "680", "681", "683", "684", "61D", _
                             "61F", "61W", "61X", "310", "311", "313", "314", "380", "381", _
                             "383", "384"

                            outHjoKariKoza = False
                            outHjo07 = False


                        Case Else
                            outHjoKariTkystk = False
                            outHjoKariKoza = False
                            outHjoKasiTkystk = False
                            outHjo07 = False


                    End Select


                Case genmTenkiKbn.Denpyo
                    '伝票はまだ、日別と取引先別と同じ方法で。


            End Select


            '表示可否を適用する関数
            Call SetHjoVisible(outHjoKariTkystk, outHjoKariKoza, outHjoKasiTkystk, outHjo07)


            '-------------------------------------------------------------------

            Dim spnBunKmkDisp As enmBunKmkDisp = enmBunKmkDisp.None
            Dim spnBunKmkType As enmBunKmkType = enmBunKmkType.None

            ' Picks which side shows the breakdown controls and what they hold. Codes 510 to 992
            ' in the third group keep None for every transfer kind, since neither inner branch
            ' assigns anything, and unlisted codes also keep None.
            Select Case VoucherCategories(g_nDenBnrIdx).AccountItems(g_nKmkLstIdx).DENKU_CD.Trim

                Case "610", "680", "61W", "61X"

                    spnBunKmkDisp = enmBunKmkDisp.Kari
                    spnBunKmkType = enmBunKmkType.Account


                Case "310", "313", "380", "383"

                    spnBunKmkDisp = enmBunKmkDisp.Kasi
                    spnBunKmkType = enmBunKmkType.Account


                Case "510", "513", "520", "523", "530", "533", "961", "971", "981", "991", "992"
                    Select Case g_nTenkiKbn
                        Case genmTenkiKbn.Denpyo, _
                             genmTenkiKbn.ToriskGrp

                        Case Else
                            '何もしない
                    End Select

                Case "110", "113", "120", "123", "130", "133", "965", "975", "985", "995", "996"
                    spnBunKmkDisp = enmBunKmkDisp.Kari
                    spnBunKmkType = enmBunKmkType.PurchaseConversion

                Case "111", "112", "121", "122", "131", "132"
                    spnBunKmkDisp = enmBunKmkDisp.Kasi
                    spnBunKmkType = enmBunKmkType.PurchaseConversion
            End Select


            ' Called once, after the department and sub-account visibility has been applied above.
            Call SetBunKmkVisible(spnBunKmkDisp, spnBunKmkType)


            '-------------------------------------------------------------------


            'OKボタン使用不可
            Me.btnOk.Enabled = False
            'チェックボタンとOKボタンの使用可不可を計算する
            InitChildCtrlModified(Me.pnlKmk)
            '閲覧モードの時は、データ追加、削除、更新不可にする
            m_CanEdit = PI_CanEdit
            ' Disabling is applied to pnlKmk as a whole, so any control added to that panel is
            ' covered by browse mode as well.
            If Not m_CanEdit Then
                Call SetChildCtrlEnabled(CType(Me.pnlKmk, Control), False)
            End If


            MyInitialize = 0
        Catch ex As Exception
            Dim stMsg As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stMsg.GetMethod().ReflectedType.ToString & vbCrLf & stMsg.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' A saved Minimized state restores nothing, not even position, and Maximized skips the stored
    ''' geometry. Any other number applies Left, Top, Width and Height one by one, skipping each
    ''' value that is missing or not numeric.
    ''' </summary>
    Private Sub FRM_C84_002_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""
        Dim strTemp As String = ""
        Try
            'ウィンドウサイズや位置
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strTemp) = 0 Then
                If IsNumeric(strTemp) = True Then
                    Dim iniWindowState As Integer = CInt(strTemp)
                    Select Case iniWindowState
                        Case FormWindowState.Minimized
                            '最小化は復元しない

                        Case FormWindowState.Maximized
                            Me.WindowState = FormWindowState.Maximized

                        Case Else
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTemp) = 0 Then
                                If IsNumeric(strTemp) = True Then
                                    Me.Left = CInt(strTemp)
                                End If
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strTemp) = 0 Then
                                If IsNumeric(strTemp) = True Then
                                    Me.Top = CInt(strTemp)
                                End If
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTemp) = 0 Then
                                If IsNumeric(strTemp) = True Then
                                    Me.Width = CInt(strTemp)
                                End If
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTemp) = 0 Then
                                If IsNumeric(strTemp) = True Then
                                    Me.Height = CInt(strTemp)
                                End If
                            End If
                    End Select
                End If
            End If

        Catch ex As Exception
            Dim stMsg As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stMsg.GetMethod().ReflectedType.ToString & vbCrLf & stMsg.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                ' The form is shown first so the error box has a visible owner while loading is
                ' still in progress.
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Disabling the form is used as a busy signal: it switches to the wait cursor and starts the
    ''' progress animation, and re-enabling reverses both.
    ''' </summary>
    Private Sub FRM_C84_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' Each shortcut fires only when its button is enabled, so the keys obey the same rules as the
    ''' buttons. Focus moves to the button before the action runs.
    ''' </summary>
    Private Sub FRM_C84_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.Escape
                If Me.btnCancel.Enabled Then
                    e.Handled = True
                    Me.btnCancel.Focus()
                    Call Me.Close()
                End If

            Case Keys.F5
                If Me.btnOk.Enabled Then
                    e.Handled = True
                    Me.btnOk.Focus()
                    Call SubOkSyori()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' WindowState is stored as the enum's integer (Normal 0, Minimized 1, Maximized 2), and
    ''' geometry is stored even when minimized or maximized. Load reads geometry back only for other
    ''' states. Exceptions are swallowed so a failed INI write never stops the form from closing.
    ''' </summary>
    Private Sub FRM_C84_002_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            'ウィンドウサイズや位置の保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Catch ex As Exception
        End Try
    End Sub

End Class
