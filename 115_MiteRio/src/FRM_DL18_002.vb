' A dialog for the invoice print conditions. The constructor copies the shared m_Joken settings
' into the check boxes, radio buttons and code boxes, and fills two printer combo boxes from the
' ini file and the system printer list. OK (or F5) runs CdCheck on the code boxes, writes the
' controls back into m_Joken, saves each selected printer name and the shared conditions to ini,
' and closes with DialogResult.OK. Cancel (or Escape) closes without writing m_Joken. The
' btnKyouyu button collapses or expands grpJoken1, resizing the form and shifting the groups below
' it. The Init and Set functions report failure through a nonzero return code plus a message,
' which the caller's Finally block shows in a warning box.
Option Strict On

Imports GrapeCity.Win.Editors

Public Class FRM_DL18_002

    '表示用パネル高さ
    Private m_Height_Joken1 As Integer

    '前回表示区分フラグ
    Private m_IsDispJoken1 As Boolean = False

    'プリンタコンボボックスの配列
    Private m_cboPrinter(1) As Ctl_GcColorCombo

#Region " Form Method "

    '--------------------------------------------------------------------------------
    '　機能：新規処理
    '　引数：なし
    '　戻値：なし
    '--------------------------------------------------------------------------------
    Public Sub New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""

        Try
            'ショートカット生成
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'プリンタコンボボックス配列へコントロール設定
            m_cboPrinter(0) = cboPrinter_Sei
            ' The array must be filled before InitPrinter, which reaches the combos only through
            ' it.
            m_cboPrinter(1) = cboPrinter_Hikae

            'フォーム上のコントロールを初期化
            If InitControl(strErrMsg) < 0 Then
                ' A failure skips printer loading, the height capture and the collapse; Finally
                ' then shows strErrMsg and sets DialogResult.Abort.
                Exit Try
            End If

            'プリンタ情報取得
            If InitPrinter(strErrMsg) < 0 Then
                Exit Try
            End If

            ' Taken from the designer layout, which is therefore the expanded state; for example,
            ' a designed height of 120 gives a shift of 100 pixels in DispJoken1.
            m_Height_Joken1 = grpJoken1.Height

            ' m_IsDispJoken1 is False here, so grpJoken1 is collapsed to 20 pixels and everything
            ' below it moves up.
            Call DispJoken1(m_IsDispJoken1)

            Me.ActiveControl = txtTokskBnr

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message ends with the
            ' class name and the method name (.ctor here).
            strErrMsg = ex.Message & vbNewLine & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_DL18_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Shortcut keys are ignored while a custom combo's drop-down is open or the form is
        ' disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True _
         OrElse Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' The click handlers do not use sender or e, so Nothing is passed.
                btnCancel_Click(Nothing, Nothing)

            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)

        End Select
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim strErrMsg As String = ""

        Try
            'マスタキャッシュがありえるコード項目は手動でチェック
            txtTokskBnr.CdCheck()
            ' Both code boxes are checked before SetJoken reads their Text.
            txtTanCd.CdCheck()

            If SetJoken(strErrMsg) < 0 Then
                ' On failure Finally shows the message and the dialog stays open, because
                ' DialogResult is not set.
                Exit Try
            End If

            For i As Integer = 0 To 1
                ' A combo with nothing selected, for example when no printers were found, leaves
                ' its ini key as it was.
                If m_cboPrinter(i).SelectedItem IsNot Nothing Then
                    ' The section is the form name with 002 replaced by 001, so a form named
                    ' FRM_DL18_002 writes under FRM_DL18_001; InitPrinter reads the same section
                    ' and keys.
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath,
                                       Replace(Me.Name, "002", "001"),
                                       MDL_DL18_Main.m_iniKeyPrinterNm(i),
                                       m_cboPrinter(i).SelectedItem.Text)
                End If
            Next

            '入力エリア（共有条件）のiniファイル出力
            Call MDL_DL18_001.WriteUnyo_Kyoyu()

            '条件設定の値を反映
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' DialogResult.OK is set before Close, telling the caller that m_Joken now holds the
            ' new conditions.
            Me.Close()

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Only closes; m_Joken was not written, so changes made on the form are dropped.
        Me.Close()
    End Sub

    '--------------------------------------------------------------------------------
    '　機能：エラーチェック
    '　引数：PO_ErrMsg        - OUT - エラーメッセージ
    '　戻値：  0              - 正常
    '          0以外          - エラー
    '--------------------------------------------------------------------------------
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ' -255 remains the result if the Try body throws, so callers get a nonzero code together
        ' with PO_ErrMsg; the other functions follow the same pattern.
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' No checks are made here: the function reports success with an empty message.
            rtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        End Try

        Return rtn

    End Function

    '--------------------------------------------------------------------------------
    '　機能：プリンタコンボボックス設定処理
    '　引数：PO_ErrMsg        - OUT - エラーメッセージ
    '　戻値：  0              - 正常
    '          0以外          - エラー
    '--------------------------------------------------------------------------------
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255

        ' Declared outside the loop; for each index, both the Com05_IniGet return code and a
        ' non-empty value are required before it is used.
        Dim strMyPgIniPrinterNm As String = ""

        Try

            For i As Integer = 0 To 1

                Dim IniPrinterName As String = ""
                Dim strPrinterNm As String = ""

                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath,
                                    Replace(Me.Name, "002", "001"),
                                    MDL_DL18_Main.m_iniKeyPrinterNm(i),
                                    strMyPgIniPrinterNm) = 0 And strMyPgIniPrinterNm <> "" Then
                    ' Trimmed ini value; it stays empty when the read fails or the value is blank.
                    IniPrinterName = Trim(strMyPgIniPrinterNm)
                End If

                '--------------------------------------------------------------------------------
                Dim DefaultPrinterName As String = IniPrinterName
                ' ResultName decides the selection below: a non-empty result is selected, and an
                ' empty one falls back to strPrinterNm.
                Dim ResultName As String = Com02.Com02_CheckWanPrinter(DefaultPrinterName, "", False)


                'コンボボックス格納処理
                Dim SystemPrinters() As String = FK04.FK04_GetPrinter(strPrinterNm)
                ' strPrinterNm goes through FK04_GetPrinter and later serves as the fallback
                ' selection name; every returned printer is added with the same text and value.
                For ii As Integer = 0 To SystemPrinters.Length - 1
                    Me.m_cboPrinter(i).AddList(SystemPrinters(ii), SystemPrinters(ii))
                Next

                'プリンタが設定されていたらこっちを優先して表示
                If (ResultName <> "") Then
                    Call FK04.FK04_GetComboSelectIndex(CObj(m_cboPrinter(i)), ResultName, True, 0, 1)
                Else
                    '設定されていない場合は、Windows初期設定値を表示し、
                    'Windows初期設定値が中途半端でコンボボックス内に存在していない場合は１番上を選択
                    Call FK04.FK04_GetComboSelectIndex(CObj(m_cboPrinter(i)), strPrinterNm, True, 0, 1)
                    ' When no name matched an item, the first printer is selected; with an empty
                    ' list nothing is selected, and btnOk_Click then skips saving that combo.
                    If m_cboPrinter(i).SelectedIndex = -1 And m_cboPrinter(i).Items.Count > 0 Then
                        m_cboPrinter(i).SelectedIndex = 0
                    End If
                End If

            Next
            ' Reached only after both combos have been filled.
            rtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        End Try

        Return rtn

    End Function

    '--------------------------------------------------------------------------------
    '　機能：フォーム上のコントロールを初期化
    '　引数：PO_ErrMsg           - OUT - エラーメッセージ
    '　戻値：  0                 - 正常
    '          0以外             - エラー
    '--------------------------------------------------------------------------------
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255

        Try

            With m_Joken
                chkInjiKubunKisai.Checked = .injiKubunKisai
                chkInjiTaxInvoiceNo.Checked = .injiTaxInvoiceNm

                chkInjiNyukinMeisai.Checked = .injiNykMei
                chkInjiTekiyo.Checked = .injiTekiyo
                ' Assigned after chkInjiKubunKisai, whose handler may have forced this box on and
                ' disabled it; the stored value is what ends up checked.
                chkInjiUriGokei.Checked = .injiUriGokei
                chkInjiHakkoDate.Checked = .injiHakkoYmd
                chkInjiSeqskAdd.Checked = .injiSeqskAdr
                chkInjiHinCd.Checked = .injiHinCd
                chkInjiHinNm2.Checked = .injiHinNm2
                ' The caption comes from FK01.gstrKIKAKU_TITLE rather than from the designer.
                chkInjiHinNm2.Text = FK01.gstrKIKAKU_TITLE

                '並び方
                If .koSort = 0 Then
                    ' Any koSort other than 0 selects radYmdToksk, whose handler disables
                    ' chkTokuisakiBetu before the stored tokuisakiBetu is assigned to it below.
                    radTokskYmd.Checked = True
                Else
                    radYmdToksk.Checked = True
                End If

                chkTokuisakiBetu.Checked = .tokuisakiBetu
                chkGokeiUriOnly.Checked = .gokeiUriOnly
                chkFuyoFukumu.Checked = .FuyoFukumu

                chkFuyoFukumu.Checked = .FuyoFukumu

                '抽出条件 
                Select Case .Jogai
                    Case FK26.enmFk26Jogai.Uri_Nyk_Seq_Zero
                        ' Jogai values outside the four listed fall to radJogai_None, which
                        ' SetJoken saves back as None.
                        radJogai_Uri_Nyu_Sei_Zero.Checked = True
                    Case FK26.enmFk26Jogai.Uri_Seq_Zero
                        radJogai_Uri_Sei_Zero.Checked = True
                    Case FK26.enmFk26Jogai.Uri_Zero
                        radJogai_Uri_Zero.Checked = True
                    Case FK26.enmFk26Jogai.Seq_Zero
                        radJogai_Sei_Zero.Checked = True
                    Case Else
                        radJogai_None.Checked = True
                End Select

                '数量
                Select Case .SurInjiDecZero
                    Case MDL_DL18_001.enmInjiDecimalZero.Zero
                        radSurDecInjiZero.Checked = True
                    Case MDL_DL18_001.enmInjiDecimalZero.Space
                        radSurDecInjiSpace.Checked = True
                    Case Else
                        ' Any other value shows as Nasi, matching SetJoken's default; the weight
                        ' and unit-price groups below follow the same rule.
                        radSurDecInjiNasi.Checked = True
                End Select
                '重量
                Select Case .JurInjiDecZero
                    Case MDL_DL18_001.enmInjiDecimalZero.Zero
                        radJurDecInjiZero.Checked = True
                    Case MDL_DL18_001.enmInjiDecimalZero.Space
                        radJurDecInjiSpace.Checked = True
                    Case Else
                        radJurDecInjiNasi.Checked = True
                End Select
                '単価
                Select Case .TankaInjiDecZero
                    Case MDL_DL18_001.enmInjiDecimalZero.Zero
                        radTankaDecInjiZero.Checked = True
                    Case MDL_DL18_001.enmInjiDecimalZero.Space
                        radTankaDecInjiSpace.Checked = True
                    Case Else
                        radTankaDecInjiNasi.Checked = True
                End Select
            End With

            '得意先分類
            txtTokskBnr.Text = m_Joken.TokskBnrCd1
            ' Each code box gets its stored code and then CdCheck, the same call btnOk_Click makes
            ' before saving.
            txtTokskBnr.CdCheck()

            '担当者
            txtTanCd.Text = m_Joken.TanCd
            txtTanCd.CdCheck()

            rtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        End Try

        Return rtn

    End Function

    '--------------------------------------------------------------------------------
    '　機能：条件設定項目にパラメータを格納
    '　引数：PO_ErrMsg           - OUT - エラーメッセージ
    '　戻値：  0           - 正常
    '          0以外       - エラー
    '--------------------------------------------------------------------------------
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255

        Try

            With m_Joken
                .injiKubunKisai = chkInjiKubunKisai.Checked
                .injiTaxInvoiceNm = chkInjiTaxInvoiceNo.Checked
                .injiNykMei = chkInjiNyukinMeisai.Checked
                .injiTekiyo = chkInjiTekiyo.Checked
                .injiUriGokei = chkInjiUriGokei.Checked
                .injiHakkoYmd = chkInjiHakkoDate.Checked
                .injiSeqskAdr = chkInjiSeqskAdd.Checked
                .injiHinCd = chkInjiHinCd.Checked
                .injiHinNm2 = chkInjiHinNm2.Checked
                '集計順
                If radTokskYmd.Checked = True Then
                    ' koSort is written through enmKoSort, while InitControl tests it against 0.
                    .koSort = MDL_DL18_001.enmKoSort.TokskYmd
                Else
                    .koSort = MDL_DL18_001.enmKoSort.YmdToksk
                End If

                .tokuisakiBetu = chkTokuisakiBetu.Checked
                .gokeiUriOnly = chkGokeiUriOnly.Checked
                .FuyoFukumu = chkFuyoFukumu.Checked

                ' Select Case True takes the first checked radio in order; if none is checked,
                ' None is stored.
                Select Case True
                    Case radJogai_Uri_Nyu_Sei_Zero.Checked
                        .Jogai = FK26.enmFk26Jogai.Uri_Nyk_Seq_Zero
                    Case radJogai_Uri_Sei_Zero.Checked
                        .Jogai = FK26.enmFk26Jogai.Uri_Seq_Zero
                    Case radJogai_Uri_Zero.Checked
                        .Jogai = FK26.enmFk26Jogai.Uri_Zero
                    Case radJogai_Sei_Zero.Checked
                        .Jogai = FK26.enmFk26Jogai.Seq_Zero
                    Case Else
                        .Jogai = FK26.enmFk26Jogai.None
                End Select

                ' Same first-checked rule; with no radio checked, Nasi is stored.
                Select Case True
                    Case radSurDecInjiZero.Checked
                        .SurInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Zero
                    Case radSurDecInjiSpace.Checked
                        .SurInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Space
                    Case Else
                        .SurInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Nasi
                End Select

                Select Case True
                    Case radJurDecInjiZero.Checked
                        .JurInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Zero
                    Case radJurDecInjiSpace.Checked
                        .JurInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Space
                    Case Else
                        .JurInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Nasi
                End Select

                Select Case True
                    Case radTankaDecInjiZero.Checked
                        .TankaInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Zero
                    Case radTankaDecInjiSpace.Checked
                        .TankaInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Space
                    Case Else
                        .TankaInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Nasi
                End Select

            End With

            ' Codes are trimmed when saved; InitControl loads them back as stored.
            m_Joken.TokskBnrCd1 = txtTokskBnr.Text.Trim
            m_Joken.TanCd = txtTanCd.Text.Trim

            rtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        End Try

        Return rtn

    End Function

    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click
        ' Passes the opposite of the current state, so each click alternates between expand and
        ' collapse.
        Call DispJoken1(Not m_IsDispJoken1)
    End Sub

    Private Sub DispJoken1(PI_IsDisp As Boolean)

        ' The shift distance is the expanded height minus the 20-pixel collapsed height; for
        ' example, 120 - 20 = 100, so collapsing shrinks the form by 100 and moves grpJoken2-4 and
        ' Panel1 up by 100, and expanding reverses it.
        Dim dif As Integer = m_Height_Joken1 - 20

        ' The branches are exact inverses, so the layout stays consistent only while calls
        ' alternate, as the single call in New and btnKyouyu_Click ensure.
        If PI_IsDisp = True Then
            grpJoken1.Height = m_Height_Joken1
            btnKyouyu.Text = "非表示"
            Me.Height += dif

            grpJoken2.Location = New System.Drawing.Point(grpJoken2.Location.X, grpJoken2.Location.Y + dif)
            grpJoken3.Location = New System.Drawing.Point(grpJoken3.Location.X, grpJoken3.Location.Y + dif)
            grpJoken4.Location = New System.Drawing.Point(grpJoken4.Location.X, grpJoken4.Location.Y + dif)
            Panel1.Location = New System.Drawing.Point(Panel1.Location.X, Panel1.Location.Y + dif)
            m_IsDispJoken1 = True

        Else
            grpJoken1.Height = 20
            btnKyouyu.Text = "表示"
            Me.Height -= dif

            grpJoken2.Location = New System.Drawing.Point(grpJoken2.Location.X, grpJoken2.Location.Y - dif)
            grpJoken3.Location = New System.Drawing.Point(grpJoken3.Location.X, grpJoken3.Location.Y - dif)
            grpJoken4.Location = New System.Drawing.Point(grpJoken4.Location.X, grpJoken4.Location.Y - dif)
            Panel1.Location = New System.Drawing.Point(Panel1.Location.X, Panel1.Location.Y - dif)
            m_IsDispJoken1 = False

        End If

    End Sub

    Private Sub radYmdToksk_CheckedChanged(sender As Object, e As EventArgs) Handles radYmdToksk.CheckedChanged
        'ONの時、得意先別ページ出力を選択不能とする
        If radYmdToksk.Checked Then
            chkTokuisakiBetu.Enabled = False
            ' Cleared as well as locked, so SetJoken saves tokuisakiBetu as False whenever
            ' radYmdToksk is chosen.
            chkTokuisakiBetu.Checked = False
            chkTokuisakiBetu.BackColor = CtlDef.lockedBackColor
        Else
            ' Unlocked again when radYmdToksk is cleared, but the earlier check is not restored.
            chkTokuisakiBetu.Enabled = True
            chkTokuisakiBetu.BackColor = Color.Transparent
        End If
    End Sub

    Private Sub chkInjiKubunKisai_CheckedChanged(sender As Object, e As EventArgs) Handles chkInjiKubunKisai.CheckedChanged

        Dim strErrMsg As String = ""

        Try
            If chkInjiKubunKisai.Checked Then
                '区分記載請求書等保存方式の場合、売上合計は常に印字する
                chkInjiUriGokei.Checked = True
                chkInjiUriGokei.Enabled = False
            Else
                ' Either way the box ends up checked; only Enabled follows chkInjiKubunKisai, so
                ' turning it off leaves the sales total box on but editable.
                chkInjiUriGokei.Checked = True
                chkInjiUriGokei.Enabled = True
            End If

        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "請求書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' An error here also marks the dialog as aborted.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

#End Region

End Class
