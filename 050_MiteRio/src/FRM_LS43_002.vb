' Printer-and-option dialog for the report captioned 仕入実績表. The constructor fills cboPrinter from
' FK04_GetPrinter and preselects a printer: first the one resolved from the saved ini value, then
' prn, then the first entry. OK writes chkKaiSheet into the shared m_Joken through ErrCheck and
' SetSyosaiJoken. It then stores the printer and checkbox state in the ini file and closes with
' DialogResult.OK. Any exception is turned into a message box.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.CalcEng
Imports VBReport.Adapter
Imports VBReport.Viewer
Imports System.IO

Public Class FRM_LS43_002
    Public m_selectJokenIdx As Integer

    Sub New()

        ' この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim WW_ErrMsg As String = ""

        Try
            Dim path As String
            Dim pn As String

            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ''印刷
            path = ""   '初期値（未設定）には現行PC名称を使用する（Com02_CheckWanPrinter） 2020/03/05
            pn = ""
            ' The section name comes from swapping "002" for "001" in the form name, so
            ' FRM_LS43_002 reads section FRM_LS43_001. A value is used only when the read returns
            ' 0 and the value is non-empty; otherwise path stays empty.
            If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", pn) = 0 And pn <> "" Then
                path = Trim(pn)
            End If
            Dim apName As String = Com02_CheckWanPrinter(path)

            Dim prn As String = ""
            Dim pArray() As String = FK04_GetPrinter(prn)
            For i As Integer = 0 To pArray.Length - 1
                cboPrinter.AddList(pArray(i), pArray(i))
            Next

            ' A non-empty apName takes priority. Only when it is empty does the selection fall
            ' back to the prn value from FK04_GetPrinter.
            If apName <> "" Then
                FK04_GetComboSelectIndex(cboPrinter, apName, True, 0, 1)
            Else
                FK04_GetComboSelectIndex(cboPrinter, prn, True, 0, 1)
                ' If the fallback matched nothing, the first printer is selected. With an empty
                ' list nothing is selected, and btnOk then skips saving the printer.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            ' The checkbox starts from m_Joken.KaiSheet, not from the chkKaiSheet ini key that
            ' btnOk writes.
            chkKaiSheet.Checked = m_Joken.KaiSheet
            Me.ActiveControl = chkKaiSheet

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is the current method, so the message names this
            ' constructor and its class.
            WW_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, "仕入実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort marks a failed setup, so a caller that checks DialogResult can tell it
                ' apart from OK.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォームショートカットキー
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FRM_LS43_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ''     【ShortCutKey】
        ''       F5 ： ボタン押下[btnOk]
        ''      ESC ： 戻る(Close)

        'ドロップダウンコンボが使用中はショートカットキーを無効とする
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        ' Keys act only while the form is enabled. The handlers are called with Nothing arguments
        ' because they ignore sender and e.
        If Me.Enabled = True Then
            Select Case e.KeyCode
                Case Keys.Escape
                    'btnCancel
                    e.Handled = True
                    btnCancel_Click(Nothing, Nothing)
                Case Keys.F5
                    e.Handled = True
                    btnOk_Click(Nothing, Nothing)
            End Select
        End If
    End Sub

    ''' <summary> エラーチェック </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ' -255 remains the result if an exception occurs. The method returns 0 whenever nothing
        ' throws.
        ErrCheck = -255                                           '終了ステータス

        Try
            PO_ErrMsg = ""

            ErrCheck = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

        Return ErrCheck
    End Function
    ''' <summary>
    ''' 詳細条件をセット
    ''' </summary>
    ''' <param name="PO_Joken"></param>
    ''' <returns></returns>
    Private Function SetSyosaiJoken(ByRef PO_Joken As MDL_LS43_001.Joken, ByRef PO_ErrMsg As String) As Integer
        SetSyosaiJoken = -255                                           '終了ステータス

        Try
            ' Initialize runs before KaiSheet is set, so every other field of the conditions
            ' starts from its initialized state. Because m_Joken is passed ByRef, the shared
            ' conditions are replaced.
            PO_Joken.Initialize()

            PO_Joken.KaiSheet = chkKaiSheet.Checked

            SetSyosaiJoken = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
    End Function

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim WW_ErrMsg As String = ""

        Try
            ''【入力チェック】
            Dim intRtn As Integer

            intRtn = ErrCheck(WW_ErrMsg)
            ' Exiting here still runs Finally, which shows any message the check produced.
            If intRtn < 0 Then Exit Sub

            intRtn = SetSyosaiJoken(m_Joken, WW_ErrMsg)
            If intRtn < 0 Then Exit Sub

            If cboPrinter.SelectedItem IsNot Nothing Then
                ' The printer is saved under the "001" section read by the constructor, while
                ' chkKaiSheet goes under this form's own section.
                Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
            End If
            ''chkKaiSheet
            If chkKaiSheet.Checked Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkKaiSheet", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkKaiSheet", "0")
            End If

            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, "仕入実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closing here leaves m_Joken and the ini file unchanged.
        Me.Close()
    End Sub
End Class
