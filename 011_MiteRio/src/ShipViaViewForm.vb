Option Strict On
Option Explicit On
Option Infer Off
Imports System.Windows.Forms

Public Class ShipViaViewForm
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub FRM_DR31_003_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The text is read from g_sShipVia once, at load. Set it before showing the dialog; a
        ' later change does not reach an open form.
        Me.lblMemo.Text = g_sShipVia
    End Sub
    ''' <summary>
    ''' 「閉じる」Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
