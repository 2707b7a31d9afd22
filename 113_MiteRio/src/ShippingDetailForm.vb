' Collects the conditions for the shipping-instruction printout. The constructor copies the shared
' m_Joken object into the controls and loads the printer choice and print flag from the program's
' INI file. OK validates the inputs, writes them back into m_Joken, saves the printer settings to
' INI and returns DialogResult.OK. Each helper returns 0 on success and -255 on failure, passing
' any exception text out through its ByRef message argument so the caller's Finally block shows it
' once. The m_chkInsatuOn and m_cboPrinter arrays must be filled before InitPrinter runs, and the
' shared-settings group starts collapsed, with its full height captured once in m_Height_Joken1
' for the toggle.
Option Explicit On

Imports GrapeCity.Win.Editors

Public Class ShippingDetailForm

#Region "フィールド変数"

    ''' <summary>
    ''' Full designer height of grpJoken1, captured once in the constructor before the first
    ''' collapse; DispJoken1 derives every resize and shift from it, so it must not be re-read after
    ''' grpJoken1 has been shrunk to 20.
    ''' </summary>
    Private m_Height_Joken1 As Integer  '共有項目制御変数
    ''' <summary>
    ''' Current expanded state of grpJoken1. Starting False makes the constructor's DispJoken1 call
    ''' collapse the group, so the form opens with the shared settings hidden.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False

    '----------------------------------------
    '印刷設定
    '----------------------------------------
    Private m_chkInsatuOn(0) As Ctl_ColorCheck
    ''' <summary>
    ''' One-element arrays indexed in step with m_iniKeyPrinterNm and m_iniKeyInsatuOn by the For i
    ''' = 0 To 0 loops in InitPrinter and btnOk_Click; a second printer setting would need these
    ''' arrays, the key arrays and both loop bounds grown together.
    ''' </summary>
    Private m_cboPrinter(0) As Ctl_GcColorCombo

#End Region

#Region "初期処理"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()

        Call InitializeComponent()

        Const cProcNm As String = "New"
        Dim wkMsg As String = ""

        Try

            Dim objForm As Form
            Dim objShortCut As GcShortcut
            objForm = Me
            objShortCut = Me.GcShortcut1
            ' The shortcut component is passed through a local variable and assigned back to
            ' GcShortcut1 after registration.
            CtlDef.SetShortcuts(objForm, objShortCut, Nothing, True)
            Me.GcShortcut1 = objShortCut

            '--------------------
            'ローカル配列に設定
            '--------------------
            chkInsatuOn_Syukko.Checked = True   '常に「印刷する」
            ' InitPrinter reaches the printer controls only through these arrays, so they are
            ' filled before it is called; it also reassigns this check box from the saved INI
            ' value, replacing the True set above unless it throws first.
            m_chkInsatuOn(0) = chkInsatuOn_Syukko
            m_cboPrinter(0) = cboPrinter_Syukko

            '入力項目初期化処理
            If InitControl(wkMsg) < 0 Then
                ' On failure wkMsg already holds the exception text, and Exit Sub still runs the
                ' Finally block, which shows it and sets Abort; the height capture and collapse
                ' below are then skipped.
                Exit Sub
            End If

            '--------------------
            'プリンター一覧取得
            '--------------------
            If InitPrinter(wkMsg) < 0 Then
                Exit Sub
            End If

            'これ以降、イベント発生可
            m_Height_Joken1 = grpJoken1.Height
            ' The height must be read before this call, because collapsing sets grpJoken1 to 20
            ' and the expand branch later restores the value captured just above.
            DispJoken1(m_IsDispJoken1)

            Me.ActiveControl = txtDenYmdFr

        Catch ex As Exception
            ' GetFrame(0) is the frame of the current method, so the message names this class and
            ' method beneath the exception text.
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & _
                    objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                    objStackTrace.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "出荷指示書", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller the form could not be set up; it is set for any non-empty
                ' message, including one passed up from InitControl or InitPrinter.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Form KeyDown
    ''' </summary>
    Private Sub ShippingDetailForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'ドロップダウンしていれば何もしない
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        ' While the form is disabled no key triggers OK or Cancel; the dropdown check above
        ' likewise leaves Escape to close an open list rather than the form.
        If Not Me.Enabled Then Exit Sub

        ' Escape maps to Cancel and F5 to OK; the handlers are called directly with Nothing
        ' arguments, which neither of them reads.
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

#End Region

#Region "ボタンイベント"

    ''' <summary>
    ''' [OK]ボタン クリック処理
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click

        Const cProcName As String = "btnOk_Click"
        Dim wkMsg As String = ""

        Try
            'フィールドの整合性チェック
            Call txtDenYmdFr_Validated(Nothing, Nothing)
            ' The Validated handler runs first because focus may never have left the From date; it
            ' raises an earlier or empty To date to the From date before the range check. On a
            ' range error ErrCheck shows its own message and leaves wkMsg empty, so the Finally
            ' block adds nothing.
            If ErrCheck(wkMsg) < 0 Then
                Exit Sub
            End If


            '設定保持（保留して１番最後に行う）
            If SetJoken(wkMsg) < 0 Then
                ' SetJoken writes into m_Joken before the INI saves below, so if a save then
                ' throws, m_Joken already holds the new conditions while the dialog stays open
                ' showing the exception.
                Exit Sub
            End If

            '連結出荷用　印刷設定保存
            For i As Integer = 0 To 0
                'プリンター設定保存
                If m_cboPrinter(i).SelectedItem IsNot Nothing Then
                    ' The section name is the form name with "002" replaced by "001", the same
                    ' section InitPrinter reads. The printer name is saved only when an item is
                    ' selected; otherwise the previously stored name stays.
                    Com05.Com05_IniSet(gstrMyPgIniFullPath, _
                                        Replace(Me.Name, "002", "001"), _
                                        m_iniKeyPrinterNm(i), _
                                        m_cboPrinter(i).SelectedItem.Text)
                End If

                ' The print flag is always written, as "1" or "0"; InitPrinter treats only "0" as
                ' off.
                Com05.Com05_IniSet(gstrMyPgIniFullPath, _
                                    Replace(Me.Name, "002", "001"), _
                                    m_iniKeyInsatuOn(i), _
                                    If(m_chkInsatuOn(i).Checked, "1", "0"))
            Next

            ' Runs after the INI saves and before DialogResult is set, so OK is returned only when
            ' this call also completes without an exception.
            Call OrderSlipQueries.WriteUnyo_Kyoyu()

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & _
                    objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                    objStackTrace.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "出荷指示書", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' [キャンセル]ボタン クリック処理
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click

        ' Closes without setting DialogResult; m_Joken and the INI file are left as they were,
        ' since only btnOk_Click writes them.
        Me.Close()

    End Sub

#End Region

#Region "Function"

    ''' <summary>
    ''' 完了前チェック
    ''' </summary>
    ''' <returns>0:正常　0以外:異常</returns>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        Const cProcName As String = "ErrCheck"
        ' Starts at -255 so both the early exit on a bad range and an exception report failure;
        ' only reaching the end sets 0.
        ErrCheck = -255

        Try

            PO_ErrMsg = ""

            '-------------------------------------------
            '選択画面
            '-------------------------------------------

            'トリム
            txtTokskTno.Text = Trim(txtTokskTno.Text)
            ' Trimming in place means these boxes show exactly what SetJoken stores; the date and
            ' code boxes are not trimmed here.
            txtTekiyo.Text = Trim(txtTekiyo.Text)
            txtHinNm.Text = Trim(txtHinNm.Text)
            txtKenmei.Text = Trim(txtKenmei.Text)
            txtBikou.Text = Trim(txtBikou.Text)

            '範囲チェック
            If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
                ' The check runs only when both dates are filled. It is an ordinal string
                ' comparison, so it follows date order only while both texts share one fixed-width
                ' format; a reversed range moves focus to the To date and returns -255 with an
                ' empty message.
                If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                    Me.ActiveControl = txtDenYmdTo
                    MessageBox.Show("受注日の範囲指定が不正です", "出荷指示書", _
                                              MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If

            ErrCheck = 0

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' プリンター一覧取得
    ''' </summary>
    ''' <returns>0:正常　0以外:異常</returns>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        Const cProcName As String = "InitPrinter"
        InitPrinter = -255

        ' Reused by both INI reads in the loop.
        Dim iniValue As String = ""

        Try
            For i As Integer = 0 To 0
                Dim chkInsatuOn As Ctl_ColorCheck = m_chkInsatuOn(i)
                Dim cboPrinter As Ctl_GcColorCombo = m_cboPrinter(i)
                Dim strDefPrinter As String = ""
                Dim PrinterNm As String = ""

                'i.iniから前回出力設定を取得
                If Com05.Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), m_iniKeyPrinterNm(i), iniValue) = 0 And iniValue <> "" Then
                    ' A saved name is used only when the read returns 0 with a non-empty value; it
                    ' is then passed through Com02_CheckWanPrinter before being matched against
                    ' the list.
                    strDefPrinter = Trim(iniValue)
                End If

                'プリンターコンボセット
                Dim GenPrinterList() As String

                strDefPrinter = Com02.Com02_CheckWanPrinter(strDefPrinter, "", False)

                '現在のプリンタ一覧を取得
                GenPrinterList = FK04_GetPrinter(PrinterNm)
                'プリンター一覧
                For j As Integer = 0 To GenPrinterList.Length - 1
                    cboPrinter.AddList(GenPrinterList(j), GenPrinterList(j))
                Next

                If strDefPrinter <> "" Then
                    ' A saved printer name takes priority; if it matches no item, this branch
                    ' keeps whatever selection FK04_GetComboSelectIndex leaves, without the
                    ' fallback to the first item.
                    FK04_GetComboSelectIndex(cboPrinter, strDefPrinter, True, 0, 1)
                Else
                    ' With no saved name, PrinterNm from FK04_GetPrinter is matched instead, and
                    ' if that finds nothing the first listed printer is chosen; an empty list
                    ' leaves SelectedIndex at -1.
                    FK04_GetComboSelectIndex(cboPrinter, PrinterNm, True, 0, 1)
                    'ｺｰﾄﾞ一致なし
                    If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                        cboPrinter.SelectedIndex = 0
                    End If
                End If

                '印刷設定
                'i.iniから前回出力設定を取得
                Call Com05.Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), m_iniKeyInsatuOn(i), iniValue)
                ' Only an exact "0" after trimming turns printing off; "1", an empty value or any
                ' other text leaves it on.
                If iniValue.Trim = "0" Then
                    chkInsatuOn.Checked = False
                Else
                    chkInsatuOn.Checked = True
                End If

            Next

            InitPrinter = 0

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                       objStackTrace.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 画面初期表示処理
    ''' </summary>
    ''' <returns>0:正常　0以外:異常</returns>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        Const cProcName = "InitControl"
        InitControl = -255

        Try
            '-------------------------------------------
            '
            '後から項目が増えても初期にSetしない。
            '
            '-------------------------------------------
            With m_Joken


                '-------------------------------------------
                '少数以下の印字制御
                '-------------------------------------------
                Select Case .SurInjiDecZero
                    ' Each Select maps an enmInjiDecimalZero value to one of three radio buttons.
                    ' Any value other than Zero or Space selects the Nasi button, which SetJoken
                    ' stores back as Nasi, so the round trip keeps Zero and Space and turns
                    ' everything else into Nasi.
                    Case enmInjiDecimalZero.Zero
                        radSurDecInjiZero.Checked = True
                    Case enmInjiDecimalZero.Space
                        radSurDecInjiSpace.Checked = True
                    Case Else
                        radSurDecInjiNasi.Checked = True
                End Select
                '-------------------------------------------
                '-------------------------------------------
                Select Case .JurInjiDecZero
                    Case enmInjiDecimalZero.Zero
                        radJurDecInjiZero.Checked = True
                    Case enmInjiDecimalZero.Space
                        radJurDecInjiSpace.Checked = True
                    Case Else
                        radJurDecInjiNasi.Checked = True
                End Select
                '-------------------------------------------
                '-------------------------------------------
                Select Case .TankaInjiDecZero
                    Case enmInjiDecimalZero.Zero
                        radTankaDecInjiZero.Checked = True
                    Case enmInjiDecimalZero.Space
                        radTankaDecInjiSpace.Checked = True
                    Case Else
                        radTankaDecInjiNasi.Checked = True
                End Select
                '-------------------------------------------

                '-------------------------------------------
                '選択画面
                '-------------------------------------------
                txtDenYmdFr.Text = .SlipDateFrom
                ' The dates are loaded as stored, with no From/To ordering applied here;
                ' txtDenYmdFr_Validated and ErrCheck enforce it only when OK is pressed.
                txtDenYmdTo.Text = .SlipDateTo
                txtBukaCd.Text = .BukaCd
                txtBukaCd.CdCheck()
                txtTantoCd.Text = .TanCd
                txtTantoCd.CdCheck()
                txtTekiyo.Text = .Tekiyou_Like
                txtTokskTno.Text = .TokskTno_Like
                txtHinCd.Text = .ProductCode
                txtHinCd.CdCheck()
                txtHinNm.Text = .HinNm_Like
                txtKenmei.Text = .Kenmei_Like
                txtBikou.Text = .Bikou_Like
                '-------------------------------------------
                'シールフラグ
                Select Case .Mark
                    ' A Mark value other than MarkOn or MarkOff selects radMarkAll, which SetJoken
                    ' stores as enmMark.All.
                    Case enmMark.MarkOn
                        radMarkOn.Checked = True
                    Case enmMark.MarkOff
                        radoMarkOff.Checked = True
                    Case Else
                        radMarkAll.Checked = True
                End Select
                'ルート入力者
                '-------------------------------------------
                txtInpman.Text = .Inpman
                txtInpman.CdCheck()
                chkSokudenPreviewOn.Checked = .SokudenPreviewOn
                '-------------------------------------------
            End With


            'ここまできたら正常終了
            InitControl = 0

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                       objStackTrace.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 設定
    ''' </summary>
    ''' <returns>0:正常　0以外:異常</returns>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        Const cProcNm As String = "SetJoken"
        SetJoken = -255

        '-------------------------------------------
        '
        '画面上の条件を変数に設定
        '
        '-------------------------------------------
        Try
            '-------------------------------------------
            With m_Joken

                '-------------------------------------------
                '共有選択画面
                '-------------------------------------------
                '少数以下の印字制御
                '-------------------------------------------
                Select Case True
                    ' Select Case True takes the first Case whose radio is checked; when none is
                    ' checked the Else stores Nasi, matching InitControl's default button.
                    Case radSurDecInjiZero.Checked
                        .SurInjiDecZero = enmInjiDecimalZero.Zero
                    Case radSurDecInjiSpace.Checked
                        .SurInjiDecZero = enmInjiDecimalZero.Space
                    Case Else
                        .SurInjiDecZero = enmInjiDecimalZero.Nasi
                End Select
                '-------------------------------------------
                '重量
                '-------------------------------------------
                Select Case True
                    Case radJurDecInjiZero.Checked
                        .JurInjiDecZero = enmInjiDecimalZero.Zero
                    Case radJurDecInjiSpace.Checked
                        .JurInjiDecZero = enmInjiDecimalZero.Space
                    Case Else
                        .JurInjiDecZero = enmInjiDecimalZero.Nasi
                End Select
                '-------------------------------------------
                '単価
                '-------------------------------------------
                Select Case True
                    Case radTankaDecInjiZero.Checked
                        .TankaInjiDecZero = enmInjiDecimalZero.Zero
                    Case radTankaDecInjiSpace.Checked
                        .TankaInjiDecZero = enmInjiDecimalZero.Space
                    Case Else
                        .TankaInjiDecZero = enmInjiDecimalZero.Nasi
                End Select
                '-------------------------------------------


                '-------------------------------------------
                '都度選択
                '-------------------------------------------
                .SlipDateFrom = txtDenYmdFr.Text.Trim
                ' Because btnOk_Click runs txtDenYmdFr_Validated first, SlipDateTo is never left
                ' empty here while SlipDateFrom is set.
                .SlipDateTo = txtDenYmdTo.Text.Trim
                '-------------------------------------------
                .BukaCd = txtBukaCd.Text.Trim
                .TanCd = txtTantoCd.Text.Trim
                .Tekiyou_Like = txtTekiyo.Text.Trim
                .TokskTno_Like = txtTokskTno.Text.Trim
                .ProductCode = txtHinCd.Text.Trim
                .HinNm_Like = txtHinNm.Text.Trim
                .Kenmei_Like = txtKenmei.Text.Trim
                .Bikou_Like = txtBikou.Text.Trim
                '-------------------------------------------
                'シールフラグ
                Select Case True
                    Case radMarkOn.Checked
                        .Mark = enmMark.MarkOn
                    Case radoMarkOff.Checked
                        .Mark = enmMark.MarkOff
                    Case Else
                        ' No checked seal radio stores All, matching InitControl's Else branch.
                        .Mark = enmMark.All
                End Select
                'ルート入力者
                .Inpman = txtInpman.Text.Trim
                '-------------------------------------------
                '即伝時プレビュー
                .SokudenPreviewOn = chkSokudenPreviewOn.Checked
                '-------------------------------------------
            End With

            'セット
            SetJoken = 0

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetMethod.Name
        End Try

    End Function

#End Region

    Private Sub txtDenYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmdFr.Validated
        Dim objFm As Ctl_GcColorDate = txtDenYmdFr
        Dim objTo As Ctl_GcColorDate = txtDenYmdTo
        ' An empty To sorts below any From text, so it is filled with From; a To equal to or above
        ' From is kept. Example: From "0105", To "0103" gives "0103" < "0105", so To becomes
        ' "0105".
        If Trim(objTo.Text) < Trim(objFm.Text) Then
            objTo.Text = objFm.Text
        End If
    End Sub

#Region "マルチプロット"
    ''' <summary>
    ''' 共有項目の折り畳みイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnKyouyu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKyouyu.Click
        ' Passing the inverse of the current state keeps DispJoken1's calls alternating, which its
        ' relative shifts depend on.
        DispJoken1(Not m_IsDispJoken1)
    End Sub

    ''' <summary>
    ''' 共有項目の折り畳み処理
    ''' </summary>
    ''' <param name="PI_IsDisp"></param>
    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)

        ' The group collapses to a 20-pixel strip, so every shift is the captured height minus 20.
        ' With m_Height_Joken1 = 150, collapsing shrinks the form by 130 and moves grpJoken2,
        ' grpJoken3, grpJoken4 and Panel1 up by 130, and expanding reverses it. Two calls with the
        ' same value would move them twice.
        Dim AdjustHeight As Integer = m_Height_Joken1 - 20

        If PI_IsDisp Then
            '-1---------------
            '表示状態
            '-Form拡大----------------
            grpJoken1.Height = m_Height_Joken1
            btnKyouyu.Text = "非表示"
            Me.Height = Me.Height + AdjustHeight
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y + AdjustHeight)
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y + AdjustHeight)
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y + AdjustHeight)
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y + AdjustHeight)
            m_IsDispJoken1 = True
        Else
            '-2---------------
            '非表示状態
            '-Form縮小----------------
            grpJoken1.Height = 20
            btnKyouyu.Text = "表示"
            Me.Height = Me.Height - AdjustHeight
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y - AdjustHeight)
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y - AdjustHeight)
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y - AdjustHeight)
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y - AdjustHeight)
            m_IsDispJoken1 = False

        End If
    End Sub
#End Region
End Class
