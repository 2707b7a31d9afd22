' Dialog that edits the print conditions held in MDL_LS34_Main.m_Joken and chooses a printer. The
' constructor fills the supplier-category labels from FK01, loads m_Joken into the controls
' through InitControl, then fills the printer combo and preselects a printer. OK (button or F5)
' runs FncErrCheck, copies the controls back with SetJoken, stores the chosen printer under the
' ini key ZenkaiPrinterName and closes with DialogResult.OK. Cancel or Escape just closes. Each
' method catches its own exceptions and shows them in a message box, and a constructor error also
' sets DialogResult.Abort.
Imports GrapeCity.Win.Editors
Public Class FRM_LS34_002
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim ErrMsg As String = ""
        Dim MyPrinter As String = ""
        Try

            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '環境設定から仕入先区分名マスタを引き当て
            lblSirskKbnNm1.Text = FK01.gstrSIRSK_KBN1
            lblSirskKbnNm2.Text = FK01.gstrSIRSK_KBN2
            lblSirskKbnNm3.Text = FK01.gstrSIRSK_KBN3
            lblSirskKbnNm4.Text = FK01.gstrSIRSK_KBN4
            lblSirskKbnNm5.Text = FK01.gstrSIRSK_KBN5

            ' On failure, Exit Sub still runs Finally, which shows ErrMsg and sets Abort; the
            ' printer combo is then never filled.
            If InitControl(ErrMsg) < 0 Then
                Exit Sub
            End If

            Dim strDefPrinter As String = ""
            Dim strMyPrinter As String = ""
            ' The ini section is this form's name with 002 replaced by 001 (FRM_LS34_002 becomes
            ' FRM_LS34_001), the same section btnOk_Click writes to. The value is used only when
            ' the read returns 0 and yields a non-empty string.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", MyPrinter) = 0 And MyPrinter <> "" Then
                strMyPrinter = Trim(MyPrinter)
            End If

            ' A non-empty result from Com02_CheckWanPrinter is selected ahead of the default
            ' printer below.
            Dim strWanPrinter As String = Com02.Com02_CheckWanPrinter(strMyPrinter, "", False)

            ' strDefPrinter is passed in here and later used as the fallback selection when
            ' strWanPrinter is empty.
            Dim strPrinters() As String = FK04.FK04_GetPrinter(strDefPrinter)

            For i As Integer = 0 To strPrinters.Length - 1
                cboPrinter.AddList(strPrinters(i), strPrinters(i))
            Next

            If strWanPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strWanPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDefPrinter, True, 0, 1)
                ' If the default printer is not in the list, this branch falls back to the first
                ' entry, so a non-empty list is left with a selection.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            ' Start focus on the first payment checkbox, the same control FncErrCheck focuses on
            ' its first error.
            Me.ActiveControl = chkShaMi


        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 is this constructor, so the message names this class and method rather than
            ' the callee that threw.
            Dim sf As StackFrame = st.GetFrame(0) '発生場所の特定 
            ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller tell a failed initialisation apart from OK.
                Me.DialogResult = DialogResult.Abort
            End If

        End Try
    End Sub
#Region "KeyDown"
    ''' <summary>
    ''' キー押下時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LS34_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'ドロップダウンリスト表示中は閉じる操作をする
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If

        ' Keys are ignored while the form is disabled.
        If Me.Enabled = False Then Exit Sub

        Dim KeyCode As System.Windows.Forms.Keys = e.KeyCode

        If KeyCode = System.Windows.Forms.Keys.F5 Then
            e.Handled = True
            ' F5 takes the same path as clicking OK, including validation, saving and closing.
            Call btnOk_Click(Nothing, Nothing)

        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            e.Handled = True
            Call btnCancel_Click(Nothing, Nothing)
            Exit Sub

        End If

    End Sub
#End Region

#Region "OK"
    ''' <summary>
    ''' ＯＫボタンクリック時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Dim ErrMsg As String = ""
        Try
            ' FncErrCheck shows its own message, so ErrMsg stays empty and Finally adds nothing.
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            ' A failure fills ErrMsg; Exit Sub still runs Finally, which shows it, and the form
            ' stays open.
            If SetJoken(ErrMsg) < 0 Then
                Exit Sub
            End If

            ' The printer is saved only after both checks pass, so a cancelled or rejected run
            ' leaves the remembered printer unchanged.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '発生場所の特定 
            ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "キャンセル"
    ''' <summary>
    ''' キャンセルボタンクリック時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' No DialogResult is set here, and m_Joken and the ini file are left untouched.
        Me.Close()

    End Sub
#End Region

#Region "初期情報設定"
    ''' <summary>
    ''' 入力条件を設定する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' -255 is returned only when an exception skips Ret = 0.
        Dim Ret As Integer = -255

        Try
            ' Mirrors SetJoken field for field; a new condition must be added to both so values
            ' round-trip.
            With MDL_LS34_Main.m_Joken
                Me.chkShaMi.Checked = .ShaMi
                Me.chkShaItibu.Checked = .ShaItibu
                Me.chkShaAll.Checked = .ShaAll

                Me.txtTanCd.Text = .SirTanCd
                txtTanCd.CdCheck()

                txtSirskKbn1.Text = .SirskKbn1
                txtSirskKbn2.Text = .SirskKbn2
                txtSirskKbn3.Text = .SirskKbn3
                txtSirskKbn4.Text = .SirskKbn4
                txtSirskKbn5.Text = .SirskKbn5

                Me.chkJogai_Hassei0.Checked = .Jogai_Hassei0
                Me.chkJogai_StartZan0.Checked = .Jogai_StartZan0
                Me.chkJogai_EndZan0.Checked = .Jogai_EndZan0
                Me.chkJogai_All0.Checked = .Jogai_All0

                ' Any DenKei other than Both or Meisai checks the Denpyo button, so an unexpected
                ' value is shown as Denpyo and saved back as Denpyo by SetJoken.
                If .DenKei = MDL_LS34_001.DenpyoKei.Both Then
                    Me.radDenkeiBoth.Checked = True
                ElseIf .DenKei = MDL_LS34_001.DenpyoKei.Meisai Then
                    Me.radDenKeiMeisai.Checked = True
                Else
                    Me.radDenkeiDenpyo.Checked = True
                End If

                ' Only Cyokusosaki selects that button; every other Bikou_Up value shows the
                ' supplier option, which SetJoken stores as Sirsk.
                If .Bikou_Up = MDL_LS34_001.Bikou_Up_Hyo.Cyokusosaki Then
                    Me.radCyokusousaki.Checked = True
                Else
                    Me.radSirsk_CdNm.Checked = True
                End If

                ' Likewise, any Jisya other than Ari or Nasi shows as Nomi.
                If .Jisya = MDL_LS34_001.JisyaSyuturyoku.Ari Then
                    Me.radJisyaKomi.Checked = True
                ElseIf .Jisya = MDL_LS34_001.JisyaSyuturyoku.Nasi Then
                    Me.radJisyaNasi.Checked = True
                Else
                    Me.radJisyaNomi.Checked = True
                End If

            End With

            Ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '発生場所の特定 
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        End Try

        InitControl = Ret
    End Function
#End Region

#Region "条件設定処理"
    ''' <summary>
    ''' 入力内容を設定
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        ' Same result convention as InitControl: 0 on success, -255 when an exception is caught.
        Dim Ret As Integer = -255

        Try
            With MDL_LS34_Main.m_Joken

                .ShaMi = Me.chkShaMi.Checked
                .ShaItibu = Me.chkShaItibu.Checked
                .ShaAll = Me.chkShaAll.Checked

                .SirTanCd = Me.txtTanCd.Text

                .SirskKbn1 = txtSirskKbn1.Text
                .SirskKbn2 = txtSirskKbn2.Text
                .SirskKbn3 = txtSirskKbn3.Text
                .SirskKbn4 = txtSirskKbn4.Text
                .SirskKbn5 = txtSirskKbn5.Text

                .Jogai_Hassei0 = Me.chkJogai_Hassei0.Checked
                .Jogai_StartZan0 = Me.chkJogai_StartZan0.Checked
                .Jogai_EndZan0 = Me.chkJogai_EndZan0.Checked
                .Jogai_All0 = Me.chkJogai_All0.Checked

                ' Each radio group is read in the same order InitControl sets it, with the last
                ' option as the catch-all.
                If Me.radDenkeiBoth.Checked Then
                    .DenKei = MDL_LS34_001.DenpyoKei.Both
                ElseIf Me.radDenKeiMeisai.Checked Then
                    .DenKei = MDL_LS34_001.DenpyoKei.Meisai
                Else
                    .DenKei = MDL_LS34_001.DenpyoKei.Denpyo
                End If

                .ShaMi = Me.chkShaMi.Checked
                .ShaItibu = Me.chkShaItibu.Checked
                .ShaAll = Me.chkShaAll.Checked

                If Me.radCyokusousaki.Checked Then
                    .Bikou_Up = MDL_LS34_001.Bikou_Up_Hyo.Cyokusosaki
                Else
                    .Bikou_Up = MDL_LS34_001.Bikou_Up_Hyo.Sirsk
                End If

                If Me.radJisyaKomi.Checked Then
                    .Jisya = MDL_LS34_001.JisyaSyuturyoku.Ari
                ElseIf Me.radJisyaNasi.Checked Then
                    .Jisya = MDL_LS34_001.JisyaSyuturyoku.Nasi
                Else
                    .Jisya = MDL_LS34_001.JisyaSyuturyoku.Nomi
                End If

            End With

            Ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '発生場所の特定 
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        End Try

        SetJoken = Ret
    End Function
#End Region

#Region "エラーチェック"
    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        Dim ErrMsg As String = ""
        Dim Ret As Integer = -255

        Try
            ' Checks run in order, and only the first failure is reported and focused. For
            ' example, with all three payment boxes unchecked and no printer chosen, only the
            ' payment message appears, focus goes to chkShaMi, and -255 is returned.
            If Not chkShaMi.Checked And Not chkShaItibu.Checked And Not chkShaAll.Checked Then
                Me.ActiveControl = chkShaMi
                ErrMsg = "支払区分を１つ以上選択してください"
            ElseIf Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                ErrMsg = "プリンタを選択してください"
            Else
                ' Return inside Try still runs Finally, but ErrMsg is empty so nothing is shown.
                Return 0
            End If

            MessageBox.Show(ErrMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Cleared so Finally does not show the same message a second time.
            ErrMsg = ""
            Return Ret

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '発生場所の特定 
            ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
            ' Finally then shows the exception text, so the caller sees -255 either way and does
            ' not show anything itself.
            Return Ret

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function
#End Region
End Class
