' Shows a picker dialog with two grids of labels: six rows of seven header labels and six rows of
' six body labels. Their captions, tags and visibility come from a label list chosen by the
' current import target in MDL_C22_Main.m_taisyo. The constructor restores the saved window
' position, builds the grids as jagged arrays, and then calls SetLabelIdCd, which needs those
' arrays to exist. A click on any grid label copies its Tag and Text into the public fields
' m_koumokuID and m_koumokuNm and sets DialogResult to OK, which is how the caller receives the
' chosen item. Closing the form writes the position back to the same INI section.
Option Explicit On
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports System.Collections.Generic
Imports FarPoint.Win.Spread.CellType

Public Class FRM_C22_003
    ''' <summary>
    ''' Holds the clicked label's Tag as text. It keeps its earlier value when the form is closed
    ''' with Escape or the close box instead of a click.
    ''' </summary>
    Public m_koumokuID As String
    Public m_koumokuNm As String

    ''' <summary>
    ''' Indexed (row)(column): the outer index 0–5 picks lblHd1 to lblHd6 and the inner index 0–6
    ''' picks _1 to _7, so (2)(4) is lblHd3_5.
    ''' </summary>
    Dim m_labelHdArray As Label()()
    ''' <summary>
    ''' Same row layout as the header grid, but with six columns, so the inner index runs 0–5.
    ''' </summary>
    Dim m_labelBdArray As Label()()

    '''-----------------------------------------------------------------------
    ''' <summary>
    '''     初期処理
    ''' </summary>
    ''' <remarks></remarks>
    '''-----------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
        'この呼び出しはデザイナーで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""

        'システムＩＮＩ－ＰＧ別設定ファイル読み込み
        Dim strSetInit As String = ""
        Try
            ' The position is applied only when the read returns 0 and yields a non-empty value.
            ' CInt throws on a non-numeric value, which jumps to Catch before the label arrays are
            ' built.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strSetInit) = 0 And strSetInit <> "" Then
                Me.Top = CInt(strSetInit)
            End If
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strSetInit) = 0 And strSetInit <> "" Then
                Me.Left = CInt(strSetInit)
            End If

            '----------------------------------------------------------------------------------
            '　定数＆変数初期化
            '----------------------------------------------------------------------------------
            m_labelHdArray = {New Label() {lblHd1_1, lblHd1_2, lblHd1_3, lblHd1_4, lblHd1_5, lblHd1_6, lblHd1_7},
                            New Label() {lblHd2_1, lblHd2_2, lblHd2_3, lblHd2_4, lblHd2_5, lblHd2_6, lblHd2_7},
                            New Label() {lblHd3_1, lblHd3_2, lblHd3_3, lblHd3_4, lblHd3_5, lblHd3_6, lblHd3_7},
                            New Label() {lblHd4_1, lblHd4_2, lblHd4_3, lblHd4_4, lblHd4_5, lblHd4_6, lblHd4_7},
                            New Label() {lblHd5_1, lblHd5_2, lblHd5_3, lblHd5_4, lblHd5_5, lblHd5_6, lblHd5_7},
                            New Label() {lblHd6_1, lblHd6_2, lblHd6_3, lblHd6_4, lblHd6_5, lblHd6_6, lblHd6_7}}

            m_labelBdArray = {New Label() {lblBd1_1, lblBd1_2, lblBd1_3, lblBd1_4, lblBd1_5, lblBd1_6},
                            New Label() {lblBd2_1, lblBd2_2, lblBd2_3, lblBd2_4, lblBd2_5, lblBd2_6},
                            New Label() {lblBd3_1, lblBd3_2, lblBd3_3, lblBd3_4, lblBd3_5, lblBd3_6},
                            New Label() {lblBd4_1, lblBd4_2, lblBd4_3, lblBd4_4, lblBd4_5, lblBd4_6},
                            New Label() {lblBd5_1, lblBd5_2, lblBd5_3, lblBd5_4, lblBd5_5, lblBd5_6},
                            New Label() {lblBd6_1, lblBd6_2, lblBd6_3, lblBd6_4, lblBd6_5, lblBd6_6}}

            ' Failures inside SetLabelIdCd come back through strErrMsg rather than as an
            ' exception, so the Finally block below still shows them. Its return code is not
            ' checked here.
            SetLabelIdCd(strErrMsg)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Marks the dialog as aborted whenever initialisation produced a message, so a
                ' caller can tell setup did not complete.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_C22_003_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'システムＩＮＩ－ＰＧ別設定ファイル書き込み
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        ' Runs on every close, whether by Escape, a label click or the close box, so the last
        ' position is restored next time.
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
    End Sub

    Private Sub FRM_C22_003_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape is ignored while the form is disabled.
        If Me.Enabled = True Then
            Select Case e.KeyCode
                Case Keys.Escape
                    e.Handled = True
                    Me.Close()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' One handler serves every header and body label, so any label added to the grids must also be
    ''' listed here to be selectable.
    ''' </summary>
    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles _
        lblHd6_7.Click, lblHd6_6.Click, lblHd6_5.Click, lblHd6_4.Click, lblHd6_3.Click, lblHd6_2.Click, lblHd6_1.Click,
        lblHd5_7.Click, lblHd5_6.Click, lblHd5_5.Click, lblHd5_4.Click, lblHd5_3.Click, lblHd5_2.Click, lblHd5_1.Click,
        lblHd4_7.Click, lblHd4_6.Click, lblHd4_5.Click, lblHd4_4.Click, lblHd4_3.Click, lblHd4_2.Click, lblHd4_1.Click,
        lblHd3_7.Click, lblHd3_6.Click, lblHd3_5.Click, lblHd3_4.Click, lblHd3_3.Click, lblHd3_2.Click, lblHd3_1.Click,
        lblHd2_7.Click, lblHd2_6.Click, lblHd2_5.Click, lblHd2_4.Click, lblHd2_3.Click, lblHd2_2.Click, lblHd2_1.Click,
        lblHd1_7.Click, lblHd1_6.Click, lblHd1_5.Click, lblHd1_4.Click, lblHd1_3.Click, lblHd1_2.Click, lblHd1_1.Click,
        lblBd5_4.Click, lblBd5_3.Click, lblBd5_2.Click, lblBd5_1.Click, lblBd6_4.Click, lblBd6_3.Click, lblBd6_2.Click, lblBd6_1.Click, lblBd6_5.Click, lblBd5_5.Click, lblBd4_5.Click, lblBd3_5.Click, lblBd2_5.Click, lblBd1_5.Click, lblBd6_6.Click, lblBd5_6.Click, lblBd4_6.Click, lblBd3_6.Click, lblBd2_6.Click, lblBd1_6.Click, lblBd4_4.Click, lblBd4_3.Click, lblBd4_2.Click, lblBd4_1.Click, lblBd3_4.Click, lblBd3_3.Click, lblBd3_2.Click, lblBd3_1.Click, lblBd2_4.Click, lblBd2_3.Click, lblBd2_2.Click, lblBd2_1.Click, lblBd1_4.Click, lblBd1_3.Click, lblBd1_2.Click, lblBd1_1.Click

        Dim strErrMsg As String = ""
        Try
            ' A label whose Tag was never set throws here. The error is shown, but DialogResult is
            ' still set to OK afterwards because that assignment sits outside the Try.
            m_koumokuID = CType(sender, Windows.Forms.Control).Tag.ToString()
            m_koumokuNm = CType(sender, Windows.Forms.Control).Text 'チェック用

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        ' Setting DialogResult on a modally shown form closes it and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Returns 0 on success and -255 on any exception, with the message placed in PO_ErrMsg.
    ''' </summary>
    Private Function SetLabelIdCd(ByRef PO_ErrMsg As String) As Integer

        SetLabelIdCd = -255

        Dim labelList As List(Of SlipImportHelpers.KoumokuLabel) = Nothing

        Try
            ' A target not listed here leaves labelList as Nothing, so every label keeps its
            ' designer values.
            Select Case MDL_C22_Main.m_taisyo
                Case MDL_C22_Main.enmTaisyo.Order
                    labelList = SlipImportHelpers.g_labelList_Jyu
                Case MDL_C22_Main.enmTaisyo.Uri
                    labelList = SlipImportHelpers.g_labelList_Uri
                Case MDL_C22_Main.enmTaisyo.PurchaseOrder
                    labelList = SlipImportHelpers.g_labelList_Htu
                Case MDL_C22_Main.enmTaisyo.Purchase
                    labelList = SlipImportHelpers.g_labelList_Sir
            End Select

            If labelList IsNot Nothing Then
                For i As Integer = 0 To labelList.Count - 1
                    Dim info As SlipImportHelpers.KoumokuLabel = labelList(i)
                    ' isKoumokuType 1 targets the header grid and 2 the body grid; any other value
                    ' is skipped. labelPoint.X picks the row and Y the column, so X=1, Y=5 with
                    ' type 2 is lblBd2_6.
                    If info.isKoumokuType = 1 Then
                        ' A point outside the grid throws IndexOutOfRangeException and ends the
                        ' loop, leaving the labels already updated as they are.
                        With m_labelHdArray(info.labelPoint.X)(info.labelPoint.Y)
                            .Text = info.labelText
                            .Tag = info.labelTag
                            .Visible = info.labelVisible
                        End With
                    ElseIf info.isKoumokuType = 2 Then
                        With m_labelBdArray(info.labelPoint.X)(info.labelPoint.Y)
                            .Text = info.labelText
                            .Tag = info.labelTag
                            .Visible = info.labelVisible
                        End With
                    End If
                Next
            End If

            SetLabelIdCd = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name
            Exit Function
        End Try
    End Function
End Class
