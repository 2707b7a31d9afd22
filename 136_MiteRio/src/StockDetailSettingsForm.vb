' Dialog for the print conditions of the planned stock list (予定在庫一覧表). The constructor labels the
' five category boxes from globals. InitControl then copies the shared m_Joken values into the
' text boxes and the exclusion check box, and the printer combo is filled and preselected from the
' printer saved in the INI file. On OK, SetJoken writes the controls back into m_Joken, the chosen
' printer is saved under the same INI key, and the form closes with DialogResult.OK. Each Catch
' builds its message from the exception plus the running method's type and name.
Option Strict On
Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports VBReport.Document
Imports VBReport.CellReport
Imports MiteRio.Spreadsheet.Win.Controls
Imports GrapeCity.Win.Editors
Public Class StockDetailSettingsForm

#Region "コンストラクタ"
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ' エラーメッセージ
        Dim strMsg As String = ""
        Dim strPrinter As String = ""
        Try
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            CategoryName1.Text = gstrHIN_KBN1
            CategoryName2.Text = gstrHIN_KBN2
            CategoryName3.Text = gstrHIN_KBN3
            CategoryName4.Text = gstrHIN_KBN4
            CategoryName5.Text = gstrHIN_KBN5
            txtHinKbn1.Text = ""
            txtHinKbn2.Text = ""
            txtHinKbn3.Text = ""
            txtHinKbn4.Text = ""
            txtHinKbn5.Text = ""
            ' InitControl overwrites the blanks above with the values in m_Joken. If it fails, the
            ' printer list stays empty and DialogResult is set to Abort.
            If InitControl(strMsg) < 0 Then
                ' InitControl has already shown the message.
                strMsg = ""
                Me.DialogResult = DialogResult.Abort
                Exit Sub
            End If
            Dim strComboSelect As String = ""
            Dim strIniPrinterName As String = ""
            ' The INI section is the form name with "002" replaced by "001", so a form named
            ' ABC_002 reads section ABC_001. The stored name is used only when the read returns 0
            ' and gives a non-empty value, and it is trimmed first.
            If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strPrinter) = 0 And strPrinter <> "" Then
                strIniPrinterName = Trim(strPrinter)
            End If
            ' When Com02_CheckWanPrinter returns a non-empty name, that name takes priority over
            ' the default that FK04_GetPrinter leaves in strComboSelect.
            Dim strWanPrinter As String = Com02_CheckWanPrinter(strIniPrinterName, "", Nothing)
            Dim aryPrinter() As String = FK04_GetPrinter(strComboSelect)
            Dim i As Integer
            For i = 0 To aryPrinter.Length - 1
                cboPrinter.Items.Add(aryPrinter(i))
            Next
            If strWanPrinter <> "" Then
                FK04_GetComboSelectIndex(CObj(cboPrinter), strWanPrinter, True, 0, 1)
            Else
                FK04_GetComboSelectIndex(CObj(cboPrinter), strComboSelect, True, 0, 1)

                ' Only on the default path, falls back to the first printer when the lookup left
                ' nothing selected. This keeps the blank-printer check in btnOk_Click from firing
                ' just because no name matched.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            ActiveControl = txtHinKbn1

        Catch ex As Exception
            ' Frame 0 is the constructor itself, so the message names this type and this method.
            Dim mt As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim mf As System.Diagnostics.StackFrame = mt.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                      mf.GetMethod.ReflectedType.ToString & vbCrLf &
                      mf.GetMethod.Name
        Finally
            ' Any failure recorded in strMsg also sets DialogResult to Abort, which the caller can
            ' inspect after construction.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "予定在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try


    End Sub
#End Region

#Region "キー制御"
    ''' <summary>
    ''' キー押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FRM_LZ16_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'プルダウンが表示されていない時
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled = True Then
            ' Keys are acted on only while no drop-down list is open and the form is enabled, so
            ' Escape or F5 pressed inside an open list is left to that control.
            Select Case e.KeyCode
                Case Keys.Enter
                    Dim c = Me.ActiveControl.Name
                Case Keys.Escape
                    e.Handled = True
                    ' The handlers are called with Nothing for both arguments; neither handler
                    ' reads sender or e.
                    btnCancel_Click(Nothing, Nothing)
                Case Keys.F5
                    e.Handled = True
                    btnOk_Click(Nothing, Nothing)
            End Select

        End If

    End Sub
#End Region

#Region "イベント処理"
    ''' <summary>
    ''' Ｏｋボタンクリック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""
        Try
            'データセット
            If SetJoken(strMsg) < 0 Then
                Exit Sub
            End If

            If Trim(cboPrinter.Text) = "" Then
                ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "予定在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' This is the same INI section and key the constructor reads, so the next opening
            ' preselects this printer.
            Call Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim mt As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim mf As System.Diagnostics.StackFrame = mt.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                      mf.GetMethod.ReflectedType.ToString & vbCrLf &
                      mf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "予定在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' キャンセルボタンクリック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closing without calling SetJoken leaves m_Joken unchanged, since btnOk_Click is the only
        ' caller of SetJoken.
        Me.Close()

    End Sub

    ''' <summary>
    ''' 画面初期値設定
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 unless every assignment succeeds; callers treat any negative value
        ' as failure.
        Dim intRtn As Integer = -255

        Try

            With m_Joken
                txtHinKbn1.Text = .HinKbn1
                txtHinKbn2.Text = .HinKbn2
                txtHinKbn3.Text = .HinKbn3
                txtHinKbn4.Text = .HinKbn4
                txtHinKbn5.Text = .HinKbn5
                chkJogai_KafusokuZero.Checked = .Jogai_KafusokuZero
            End With

            intRtn = 0

        Catch ex As Exception
            Dim mt As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim mf As System.Diagnostics.StackFrame = mt.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                      mf.GetMethod.ReflectedType.ToString & vbCrLf &
                      mf.GetMethod.Name
        Finally
            ' The message is shown here, unlike in SetJoken, which leaves display to its caller.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "予定在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        ' Follows the same -255/0 convention as InitControl. With no Finally block, the error text
        ' is only handed back through PO_ErrMsg.
        Dim intRtn As Integer = -255

        Try
            With m_Joken
                .HinKbn1 = txtHinKbn1.Text
                .HinKbn2 = txtHinKbn2.Text
                .HinKbn3 = txtHinKbn3.Text
                .HinKbn4 = txtHinKbn4.Text
                .HinKbn5 = txtHinKbn5.Text
                .Jogai_KafusokuZero = chkJogai_KafusokuZero.Checked
            End With

            intRtn = 0

        Catch ex As Exception
            Dim mt As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim mf As System.Diagnostics.StackFrame = mt.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                      mf.GetMethod.ReflectedType.ToString & vbCrLf &
                      mf.GetMethod.Name
        End Try

        Return intRtn
    End Function

#End Region


End Class
