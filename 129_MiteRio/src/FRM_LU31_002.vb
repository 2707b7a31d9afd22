''' <summary>
''' A modal dialog that edits the print conditions held in the shared MDL_LU31_Main.m_Joken and
''' picks a printer. The constructor fills the customer-class labels, copies m_Joken into the
''' controls through InitControl and preselects a printer. OK (or F5) validates through FncErrCheck,
''' writes the controls back through SetJoken, saves the chosen printer name and closes with
''' DialogResult.OK. Cancel (or Escape) closes without touching m_Joken. The helper functions return
''' 0 on success and -255 on failure, and callers stop on any negative result.
''' </summary>
Public Class FRM_LU31_002

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim ErrMsg As String = ""
        Dim DefaultPrinter As String = ""

        ' An Exit Sub inside this Try still runs the Finally block, so a failed InitControl shows
        ' its message there and sets DialogResult to Abort.
        Try

            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            lblTokskKbnNm1.Text = gstrTOKSK_KBN1
            lblTokskKbnNm2.Text = gstrTOKSK_KBN2
            lblTokskKbnNm3.Text = gstrTOKSK_KBN3
            lblTokskKbnNm4.Text = gstrTOKSK_KBN4
            lblTokskKbnNm5.Text = gstrTOKSK_KBN5

            If InitControl(ErrMsg) < 0 Then
                Exit Sub
            End If

            Dim strDefaultPrinter As String = ""
            Dim strExistPrinter As String = ""
            Dim strOldName As String = ""
            ' The section name swaps 002 for 001, so FRM_LU31_002 reads section FRM_LU31_001, the
            ' same one btnOk_Click writes to. The stored name is used only when the call returns 0
            ' and the value is not empty.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", DefaultPrinter) = 0 And Not DefaultPrinter = "" Then
                strOldName = Trim(DefaultPrinter)
            End If
            ' If strDefaultPrinter comes back empty, the fallback below uses the value left in
            ' strExistPrinter after FK04_GetPrinter.
            strDefaultPrinter = Com02.Com02_CheckWanPrinter(strOldName, "", False)

            Dim ary() As String = FK04.FK04_GetPrinter(strExistPrinter)
            ' Each printer name serves as both the item text and its value.
            For i As Integer = 0 To ary.Length - 1
                cboPrinter.AddList(ary(i), ary(i))
            Next
            If strDefaultPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDefaultPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strExistPrinter, True, 0, 1)
                ' If neither name matched an entry, the first printer is selected, as long as the
                ' list has any items.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = chkNykMi

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and its constructor.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If Not ErrMsg = "" Then
                MessageBox.Show(ErrMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_LU31_002_KeyDown(sender As Object, e As KeyEventArgs) _
            Handles Me.KeyDown

        ' The keys are ignored while a custom control's dropdown is open or the form is disabled,
        ' so F5 and Escape still reach the open list.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Or (Me.Enabled = False) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F5
                e.Handled = True
                ' Both handlers ignore sender and e, so passing Nothing is enough.
                btnOk_Click(Nothing, Nothing)
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
        End Select

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) _
        Handles btnOk.Click

        Dim strErrMsg As String = ""

        Try
            ' FncErrCheck shows its own messages and leaves strErrMsg empty, so the Finally block
            ' does not show a second one.
            If FncErrCheck() < 0 Then Exit Sub

            Dim ret As Integer
            ret = SetJoken(strErrMsg)
            If ret < 0 Then Exit Sub

            ' The printer is saved only after the conditions are stored, so the next dialog opens
            ' on this printer. A missing selected item throws, and the Catch block reports it.
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) _
        Handles btnCancel.Click
        ' No data is written back, so m_Joken keeps its earlier values.
        Me.Close()
    End Sub

    ''' <summary>
    ''' This mirrors SetJoken field by field. Any condition added to m_Joken must be handled in both
    ''' methods, or it will not survive a round trip through the dialog.
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Try
            With MDL_LU31_Main.m_Joken
                chkNykMi.Checked = .NykMi
                chkNykItibu.Checked = .NykItibu
                chkNykAll.Checked = .NykAll
                txtTanCd.Text = .TokTanCd
                txtTanCd.CdCheck()
                txtTokskKbn1.Text = .TokskKbn1
                txtTokskKbn2.Text = .TokskKbn2
                txtTokskKbn3.Text = .TokskKbn3
                txtTokskKbn4.Text = .TokskKbn4
                txtTokskKbn5.Text = .TokskKbn5
                chkJogai_Hassei0.Checked = .Jogai_Hassei0
                chkJogai_StartZan0.Checked = .Jogai_StartZan0
                chkJogai_EndZan0.Checked = .Jogai_EndZan0
                chkJogai_All0.Checked = .Jogai_All0
                ' Any DenKei value other than Both or Meisai checks the Denpyo button, and
                ' SetJoken maps that button back to Denpyo.
                Select Case .DenKei
                    Case MDL_LU31_001.DenpyoKei.Both
                        radDenkeiBoth.Checked = True
                    Case MDL_LU31_001.DenpyoKei.Meisai
                        radDenKeiMeisai.Checked = True
                    Case Else
                        radDenkeiDenpyo.Checked = True
                End Select
                ' Any Bikou_Up value other than Nounyusaki selects radToksk_CdNm, which SetJoken
                ' stores back as Toksk.
                Select Case .Bikou_Up
                    Case MDL_LU31_001.Bikou_Up_Hyo.Nounyusaki
                        radNounyusaki.Checked = True
                    Case Else
                        radToksk_CdNm.Checked = True
                End Select
                ' Any Jisya value other than Ari or Nasi checks radJisyaNomi, which SetJoken
                ' stores as Nomi.
                Select Case .Jisya
                    Case MDL_LU31_001.JisyaSyuturyoku.Ari
                        radJisyaKomi.Checked = True
                    Case MDL_LU31_001.JisyaSyuturyoku.Nasi
                        radJisyaNasi.Checked = True
                    Case Else
                        radJisyaNomi.Checked = True
                End Select
                chkGyo_Tekiyo.Checked = .Gyo_Tekiyo
                chkGyo_Memo.Checked = .Gyo_Memo
            End With
            rtn = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Values are written straight into the shared m_Joken. If a step throws, the fields already
    ''' assigned keep their new values while the method returns -255.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Try
            With MDL_LU31_Main.m_Joken
                .NykMi = chkNykMi.Checked
                .NykItibu = chkNykItibu.Checked
                .NykAll = chkNykAll.Checked
                .TokTanCd = txtTanCd.Text
                .TokskKbn1 = txtTokskKbn1.Text
                .TokskKbn2 = txtTokskKbn2.Text
                .TokskKbn3 = txtTokskKbn3.Text
                .TokskKbn4 = txtTokskKbn4.Text
                .TokskKbn5 = txtTokskKbn5.Text
                .Jogai_Hassei0 = chkJogai_Hassei0.Checked
                .Jogai_StartZan0 = chkJogai_StartZan0.Checked
                .Jogai_EndZan0 = chkJogai_EndZan0.Checked
                .Jogai_All0 = chkJogai_All0.Checked
                ' Radio buttons are tested in order, and Denpyo is the default when neither of the
                ' first two is checked.
                If radDenkeiBoth.Checked Then
                    .DenKei = MDL_LU31_001.DenpyoKei.Both
                ElseIf radDenKeiMeisai.Checked Then
                    .DenKei = MDL_LU31_001.DenpyoKei.Meisai
                Else
                    .DenKei = MDL_LU31_001.DenpyoKei.Denpyo
                End If
                If radNounyusaki.Checked Then
                    .Bikou_Up = MDL_LU31_001.Bikou_Up_Hyo.Nounyusaki
                Else
                    .Bikou_Up = MDL_LU31_001.Bikou_Up_Hyo.Toksk
                End If
                If radJisyaKomi.Checked Then
                    .Jisya = MDL_LU31_001.JisyaSyuturyoku.Ari
                ElseIf radJisyaNasi.Checked Then
                    .Jisya = MDL_LU31_001.JisyaSyuturyoku.Nasi
                Else
                    .Jisya = MDL_LU31_001.JisyaSyuturyoku.Nomi
                End If
                .Gyo_Tekiyo = chkGyo_Tekiyo.Checked
                .Gyo_Memo = chkGyo_Memo.Checked
            End With
            rtn = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' The checks run in order, and only the first failing one is reported. Focus moves to the
    ''' control at fault before its message is shown.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim errMsg As String = ""
        Dim RtnCd As Integer = -255

        Try
            ' At least one of the three payment checkboxes must be ticked.
            If chkNykMi.Checked = False And chkNykItibu.Checked = False And chkNykAll.Checked = False Then
                Me.ActiveControl = chkNykMi
                errMsg = "入金区分を１つ以上選択してください"
            ElseIf Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                errMsg = "プリンタを選択してください"
            Else
                RtnCd = 0
                ' Exit Try skips the message below, and RtnCd stays 0.
                Exit Try
            End If
            MessageBox.Show(errMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' The message is cleared after it is shown so the Finally block does not show it
            ' again. RtnCd stays -255.
            errMsg = ""

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If Not errMsg = "" Then
                MessageBox.Show(errMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' A negative result means the caller must not save the conditions.
        Return RtnCd

    End Function
End Class
