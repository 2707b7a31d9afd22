' Builds the 受注参照 form: it sets the title and common control properties, prepares spreadsheet
' styles and settings, then creates the customer master class on the main connection. Errors are
' not thrown. Each step either fills sErrInfo or returns early, and the Finally block shows any
' message and marks the dialog as aborted.
Option Strict On
Option Explicit On
Option Infer Off

Imports GrapeCity.Win.Editors

Partial Public Class FRM_DR06_001
    Inherits FRM_COM01_001

    Protected m_SpdRowBakcColor_Upper As System.Drawing.Color = FK01.gcolorLightBlue
    Protected m_SpdRowBakcColor_Lower As System.Drawing.Color = Color.White

    Protected m_bAutoDenpyoBox As Boolean = False

    Protected m_nDataNo As Integer = 0
    Protected m_Yobidasimoto_Handle As Integer = 0

    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    ''' <summary>
    ''' These lists start empty rather than Nothing, so code using them needs no null check.
    ''' </summary>
    Private m_TukaLst As System.Collections.Generic.List(Of MDL_FK25.gtypFK25Tuka) = New List(Of MDL_FK25.gtypFK25Tuka)
    Private m_Rireki As System.Collections.Generic.List(Of typHd) = New List(Of typHd)

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナに必要です。
        InitializeComponent()

        Dim sErrInfo As String = ""

        Try
            '押された功能ボタンがわからないとエラーの説明が出来ないので
            'スローエラーにしないで自分で
            '初期化処理内でエラーが起こることは考慮外

            lblFrmTitle.Text = "受注参照"
            Me.Text = lblFrmTitle.Text

            lblSetumei.Text = ""  '説明文ブランク

            SetNrmCtlProperty()  '共通設定

            ' A non-zero result ends setup early and leaves m_clsToksk unset. Finally shows
            ' sErrInfo only if it is not blank.
            If SpdMakeNamedStyle(sErrInfo) <> 0 Then
                Exit Sub
            End If

            If SetSpdInfo(sErrInfo) <> 0 Then
                Exit Sub
            End If
            '得意先マスタクラス
            m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim msg As Text.StringBuilder = New System.Text.StringBuilder

            msg.Append(ex.Message).Append(ControlChars.CrLf)
            msg.Append(ControlChars.CrLf)
            ' Frame 0 of a new StackTrace is this constructor, so the message names the form type
            ' and ".ctor", not the frame that threw.
            msg.Append(st.GetFrame(0).GetMethod.ReflectedType.ToString).Append(ControlChars.CrLf)
            msg.Append(st.GetFrame(0).GetMethod.Name)
            sErrInfo = msg.ToString()

        Finally
            If sErrInfo <> "" Then
                MessageBox.Show(sErrInfo, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller see that setup failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

End Class
