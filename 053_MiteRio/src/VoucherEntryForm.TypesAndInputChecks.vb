' Defines the types that hold split-account settings and the input check run before a compound
' journal entry is saved. ErrCheck first trims every text box on the form and writes the trimmed
' value back, so later code reads the cleaned text. It then applies its rules in a fixed order:
' debit before credit, account before split accounts. It stops at the first failure and reports
' the control to focus and a message through ByRef parameters. Both tax-zero checkboxes route
' their change events to one handler.
Option Strict On

Partial Public Class VoucherEntryForm
    Inherits System.Windows.Forms.Form

    ' *******************************************************************************
    '   複合仕訳設定登録用
    ' *******************************************************************************

    ' 分割科目表示モード
    Private Enum enmBunKmkDisp
        None
        Kari
        Kasi
    End Enum

    ' 分割科目解説時の科目タイプ
    Private Enum enmBunKmkType
        None
        AccountItem
        Uri
    End Enum

    ' 分割科目解説パラメータ
    Private Structure typBunKmkSetumei2
        Dim SplitFlag As String
        Dim FirstAccount As String
        Dim SecondAccount As String
        ''' <summary>
        ''' Structure fields start as Nothing, so this sets all three strings to empty before use.
        ''' </summary>
        Public Sub Initialize()
            Me.SplitFlag = ""
            Me.FirstAccount = ""
            Me.SecondAccount = ""
        End Sub
    End Structure

    ' 分割科目解説パラメータ
    Private Structure typBunKmkSetumei
        ''' <summary>
        ''' One set of split parameters per side, debit (Kari) and credit (Kasi).
        ''' </summary>
        Dim Kari As typBunKmkSetumei2
        Dim Kasi As typBunKmkSetumei2
        Public Sub Initialize()
            Me.Kari.Initialize()
            Me.Kasi.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' 内容チェック   エラーチェック項目整理
    ''' </summary>
    ''' <param name="PO_FocusCtl">エラーとなるコントロール</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0 = 正常 / 0以外 = エラー</returns>
    Private Function ErrCheck(ByRef PO_FocusCtl As Control,
                              ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every check passes. Each Exit Try skips the assignment to 0, so any
        ' failure or exception returns -255.
        Dim W_ErrCD As Integer = -255

        Try
            ' エラーコントロール、メッセージ初期化
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' 不要なスペースを取り除く
            Me.DebitAccountCode.Text = Me.DebitAccountCode.Text.Trim()
            Me.DebitAuxiliaryText.Text = Me.DebitAuxiliaryText.Text.Trim()
            Me.txtKariBunKmk1.Text = Me.txtKariBunKmk1.Text.Trim()
            Me.txtKariBunKmk2.Text = Me.txtKariBunKmk2.Text.Trim()
            Me.txtKariBmn.Text = Me.txtKariBmn.Text.Trim()
            Me.txtKariZeiKbn.Text = Me.txtKariZeiKbn.Text.Trim()
            Me.CreditAccountCode.Text = Me.CreditAccountCode.Text.Trim()
            Me.CreditAuxiliaryText.Text = Me.CreditAuxiliaryText.Text.Trim()
            Me.txtKasiBunKmk1.Text = Me.txtKasiBunKmk1.Text.Trim()
            Me.txtKasiBunKmk2.Text = Me.txtKasiBunKmk2.Text.Trim()
            Me.txtKasiBmn.Text = Me.txtKasiBmn.Text.Trim()
            Me.txtKasiZeiKbn.Text = Me.txtKasiZeiKbn.Text.Trim()
            Me.DescriptionText.Text = Me.DescriptionText.Text.Trim()
            Me.txtMemo.Text = Me.txtMemo.Text.Trim()

            If Me.DebitAccountCode.Text = "" Then
                PO_FocusCtl = Me.DebitAccountCode
                PO_ErrMsg = "借方科目を入力して下さい。"
                Exit Try
            End If

            If Me.CreditAccountCode.Text = "" Then
                PO_FocusCtl = Me.CreditAccountCode
                PO_ErrMsg = "貸方科目を入力して下さい。"
                Exit Try
            End If

            ' Split accounts are checked only while the split checkbox is on. Otherwise both split
            ' fields may be blank or equal.
            If Me.chkKariBunFl.Checked = True Then
                If Me.txtKariBunKmk1.Text = "" Then
                    PO_FocusCtl = Me.txtKariBunKmk1
                    PO_ErrMsg = "借方分割科目を入力して下さい。"
                    Exit Try
                End If

                If Me.txtKariBunKmk2.Text = "" Then
                    PO_FocusCtl = Me.txtKariBunKmk2
                    PO_ErrMsg = "借方分割科目を入力して下さい。"
                    Exit Try
                End If

                ' 分割科目に同一科目は設定できない
                If Me.txtKariBunKmk1.Text = Me.txtKariBunKmk2.Text Then
                    PO_FocusCtl = Me.txtKariBunKmk2
                    PO_ErrMsg = "借方分割科目に同一科目を入力することはできません。"
                    Exit Try
                End If
            End If

            If Me.chkKasiBunFl.Checked = True Then
                If Me.txtKasiBunKmk1.Text = "" Then
                    PO_FocusCtl = Me.txtKasiBunKmk1
                    PO_ErrMsg = "貸方分割科目を入力して下さい。"
                    Exit Try
                End If

                If Me.txtKasiBunKmk2.Text = "" Then
                    PO_FocusCtl = Me.txtKasiBunKmk2
                    PO_ErrMsg = "貸方分割科目を入力して下さい。"
                    Exit Try
                End If

                ' 分割科目に同一科目は設定できない
                If Me.txtKasiBunKmk1.Text = Me.txtKasiBunKmk2.Text Then
                    PO_FocusCtl = Me.txtKasiBunKmk2
                    PO_ErrMsg = "貸方分割科目に同一科目を入力することはできません。"
                    Exit Try
                End If
            End If

            W_ErrCD = 0
        Catch ex As Exception
            ' On an exception PO_FocusCtl stays Nothing, so the caller has no control to focus.
            ' The message adds the class and method names taken from frame 0.
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                               sf.GetMethod.ReflectedType.ToString & vbCrLf &
                               sf.GetMethod.Name
        End Try
        Return W_ErrCD

    End Function

    ''' <summary>
    ''' A single handler serves the debit and credit tax-zero checkboxes, so toggling either makes
    ''' the same call on the OK button state.
    ''' </summary>
    Private Sub chkKariZeiZero_CheckedChanged(sender As Object, e As EventArgs) Handles chkKasiZeiZero.CheckedChanged, chkKariZeiZero.CheckedChanged
        ChangeOkBtnStateToCanUse()
    End Sub
End Class
