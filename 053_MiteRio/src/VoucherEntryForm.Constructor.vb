' Builds the form's controls, then runs MyInitialize with the edit flag, and shows any resulting
' error message before marking the dialog as aborted.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Partial Public Class VoucherEntryForm
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------------
    ' 概  要  : 初期処理
    ' 引  数  : なし
    ' 戻り値  : なし
    '-----------------------------------------------------------------------------------------
    Public Sub New(PI_CanEdit As Boolean)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期処理
        Dim E_MSG = ""
        Try
            Call MyInitialize(PI_CanEdit, E_MSG)
        Catch ex As Exception
            ' Frame 0 is this constructor rather than where the exception was thrown, so the
            ' message names this form's type and ".ctor".
            Dim st As New System.Diagnostics.StackTrace(0)
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            E_MSG = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        Finally
            ' Finally runs on both paths, so a message from either the catch block or MyInitialize
            ' triggers the warning.
            If E_MSG <> "" Then
                MessageBox.Show(E_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller tell that initialisation failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private m_CanEdit As Boolean = False

End Class
