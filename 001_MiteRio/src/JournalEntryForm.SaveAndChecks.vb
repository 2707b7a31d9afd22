' Validates the journal-entry inputs and saves them from the form's controls into the shared
' voucher-category data. SubOkSyori disables the form and calls ErrCheck. Only when ErrCheck
' returns 0 does it copy every control value into the AccountItems entry picked by g_nDenBnrIdx
' and g_nKmkLstIdx, then store that entry back at the same index. A failure from either method
' ends in one message box, with focus moved to the control ErrCheck named. A completed save sets
' g_bC84_OkClick and closes the form.
Option Strict On
Imports MiteRio.CLS_C84_Daijin

Partial Public Class JournalEntryForm
    Inherits System.Windows.Forms.Form

    Private Enum enmBunKmkDisp
        None = 0
        Kari = 1
        Kasi = 2
    End Enum

    Private Structure typBunKmkSetumei2
        Dim SplitFlag As String
        Dim SplitAccount1 As String
        Dim SplitAccount2 As String
        Sub Initialize()
            SplitFlag = ""
            SplitAccount1 = ""
            SplitAccount2 = ""
        End Sub
    End Structure
    Private Structure typBunKmkSetumei
        Dim Kari As typBunKmkSetumei2
        Dim Kasi As typBunKmkSetumei2

        Sub Initialize()
            Kari.Initialize()
            Kasi.Initialize()
        End Sub
    End Structure

    Private Enum enmBunKmkType
        None = 0
        Account = 1
        Uri = 2
        PurchaseConversion = 3
    End Enum

    Private Sub SubOkSyori()

        Dim strErrMsg As String = ""
        Dim FocusCtl As Control = Nothing
        Dim DaijinKmkWork As New DaijinAccountItem
        Dim bRet As Boolean = False

        Try

            ' Input is blocked while the save runs, and the Finally block turns it back on
            ' whatever path is taken.
            Me.Enabled = False

            ' ErrCheck returns 0 on success and -255 on failure, so any nonzero value skips the
            ' copy; the focus target and message it filled in are handled in Finally.
            If ErrCheck(FocusCtl, strErrMsg) <> 0 Then Exit Try

            With VoucherCategories(g_nDenBnrIdx)
                ' The flag is set before any field is copied, so an exception partway through the
                ' copy still leaves the category marked as edited.
                .IsEdited = True
                DaijinKmkWork = .AccountItems(g_nKmkLstIdx)

                ' In VB, CInt(True) is -1, so multiplying by -1 stores 1 for checked and 0 for
                ' unchecked; every *_FL field uses this pattern.
                DaijinKmkWork.KARI_BMN_FL = CInt(chkKariBmnFl.Checked) * -1
                DaijinKmkWork.KARI_BMN = txtKariBmnCd.Text
                DaijinKmkWork.KARI_KMK = DebitAccountCode.Text
                DaijinKmkWork.KARI_BUN_FL = CInt(chkKariBunFl.Checked) * -1
                DaijinKmkWork.KARI_BUN_KMK1 = txtKariBunKmkCd1.Text
                DaijinKmkWork.KARI_BUN_KMK2 = txtKariBunKmkCd2.Text
                DaijinKmkWork.KARI_HJO_FL = CInt(chkKariHjoFl.Checked) * -1
                DaijinKmkWork.KARI_HJO = DebitSubAccountCode.Text
                DaijinKmkWork.KASI_BMN_FL = CInt(chkKasiBmnFl.Checked) * -1
                DaijinKmkWork.KASI_BMN = txtKasiBmnCd.Text
                DaijinKmkWork.KASI_KMK = CreditAccountCode.Text
                DaijinKmkWork.KASI_BUN_FL = CInt(chkKasiBunFl.Checked) * -1
                DaijinKmkWork.KASI_BUN_KMK1 = CreditBreakdownCode1Text.Text
                DaijinKmkWork.KASI_BUN_KMK2 = CreditBreakdownCode2Text.Text
                DaijinKmkWork.KASI_HJO_FL = CInt(chkKasiHjoFl.Checked) * -1
                DaijinKmkWork.KASI_HJO = CreditSubAccountCode.Text
                DaijinKmkWork.TEKIYOU = SummaryText.Text
                ' SelectedIndex is -1 when nothing is selected, and that value is stored
                ' unchanged.
                DaijinKmkWork.FUSEN = cboFusen.SelectedIndex
                DaijinKmkWork.DENSI_BUNSYO = txtDensiBunsyo.Text
                DaijinKmkWork.EdtFlg = True
                DaijinKmkWork.DelChk = False
                ' Storing the item back at the same index keeps the list up to date, whether
                ' DaijinAccountItem is a value type or a reference type.
                .AccountItems(g_nKmkLstIdx) = DaijinKmkWork
            End With

            bRet = True

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method itself, so the message names
            ' SubOkSyori and its class, not the place where the exception was thrown.
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
            stkFrame.GetMethod.ReflectedType.ToString & vbCrLf &
            stkFrame.GetMethod.Name

        Finally

            Me.Enabled = True

            Try
                ' Focus moves only if ErrCheck chose a control and that control is enabled; errors
                ' while focusing are swallowed so the message and close steps still run.
                If IsNothing(FocusCtl) = False AndAlso FocusCtl.Enabled = True Then FocusCtl.Focus()
                FocusCtl = Nothing
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The form closes only after a full save; on a validation error it stays open for
            ' correction.
            If bRet = True Then
                g_bC84_OkClick = True
                Me.Close()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Runs its checks in order and stops at the first failure, setting the control to focus and
    ''' the message: debit account, then credit account, then each checked split side, which needs
    ''' both codes and needs them to differ. For example, a checked debit split with "100" in both
    ''' boxes focuses the second box, sets the same-account message and returns -255.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer

        ErrCheck = -255
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            If DebitAccountCode.Text = "" Then
                PO_FocusCtl = DebitAccountCode
                PO_ErrMsg = "借方科目を入力して下さい。"
                Exit Try
            End If

            If CreditAccountCode.Text = "" Then
                PO_FocusCtl = CreditAccountCode
                PO_ErrMsg = "貸方科目を入力して下さい。"
                Exit Try
            End If

            If chkKariBunFl.Checked Then
                If txtKariBunKmkCd1.Text = "" Then
                    PO_FocusCtl = txtKariBunKmkCd1
                    PO_ErrMsg = "借方分割科目を入力して下さい。"
                    Exit Try
                End If

                If txtKariBunKmkCd2.Text = "" Then
                    PO_FocusCtl = txtKariBunKmkCd2
                    PO_ErrMsg = "借方分割科目を入力して下さい。"
                    Exit Try
                End If

                If txtKariBunKmkCd1.Text = txtKariBunKmkCd2.Text Then
                    PO_FocusCtl = txtKariBunKmkCd2
                    PO_ErrMsg = "借方分割科目に同一科目を入力することはできません。"
                    Exit Try
                End If
            End If

            If chkKasiBunFl.Checked Then
                If CreditBreakdownCode1Text.Text = "" Then
                    PO_FocusCtl = CreditBreakdownCode1Text
                    PO_ErrMsg = "貸方分割科目を入力して下さい。"
                    Exit Try
                End If

                If CreditBreakdownCode2Text.Text = "" Then
                    PO_FocusCtl = CreditBreakdownCode2Text
                    PO_ErrMsg = "貸方分割科目を入力して下さい。"
                    Exit Try
                End If

                If CreditBreakdownCode1Text.Text = CreditBreakdownCode2Text.Text Then
                    PO_FocusCtl = CreditBreakdownCode2Text
                    PO_ErrMsg = "貸方分割科目に同一科目を入力することはできません。"
                    Exit Try
                End If
            End If

            ' This line is reached only when no check exited early, so 0 means every rule passed.
            ErrCheck = 0

        Catch ex As Exception
            ' On an exception the return value stays -255 and PO_FocusCtl stays Nothing, so the
            ' caller shows the message without moving focus.
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name

        End Try
    End Function

End Class
