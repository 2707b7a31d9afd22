' Keeps the form's last-used business code between sessions in the program's INI file, and passes
' report errors to a shared handler. ReadIni loads the value from the section named after the form
' into m_Joken, and WriteIni saves it under the same section and key. Each returns 0, or -255
' after an exception has been shown in a message box.
Imports AdvanceSoftware.VBReport

Imports GrapeCity.Win.Editors

Imports MiteRio.MDL_LU61_Main

Partial Public Class FiscalPeriodForm

    Inherits FRM_COM01_001

    '# モード
    Private Enum MyMode
        InitErr     '初期処理エラー
        Init        '初期処理済
        Hyoji       '表示モード
    End Enum

    ''' <summary>
    ''' Hands the report component and its error arguments to the shared judging routine, which
    ''' decides how the error is handled.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    '''   コントロールの前回値の取得処理
    ''' </summary>
    ''' <returns>0=Success -255=Err</returns>
    Private Function ReadIni() As Integer

        Dim lngFncRtn As Integer        '関数戻り値
        Dim vntErrMsg As String         'エラーMSG
        Dim strIniVal As String         'iniファイル読込み用

        '初期化
        vntErrMsg = ""
        lngFncRtn = -255
        strIniVal = ""

        Try

            '得意先事業所CD
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "TokJigyouCd", strIniVal) = 0) Then
                ' Only a zero result from the INI read replaces BusinessCode; otherwise the
                ' current value stays and the function still returns 0.
                m_Joken.BusinessCode = strIniVal
            End If

            lngFncRtn = 0

        Catch oExcept As Exception

            ' Frame 0 of a fresh stack trace is this method, so the message names the class and
            ' method that failed.
            Dim cstThisMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            vntErrMsg = oExcept.Message & vbNewLine & vbNewLine _
                      & cstThisMethod.GetMethod.ReflectedType.ToString() & vbNewLine _
                      & cstThisMethod.GetMethod.Name

        Finally

            If Not (vntErrMsg = "") Then
                MessageBox.Show(vntErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return lngFncRtn

    End Function

    ''' <summary>
    '''   コントロールの項目値の書き込み処理
    ''' </summary>
    ''' <returns>0=Success -255=Err</returns>
    Private Function WriteIni() As Integer

        Dim lngFncRtn As Integer        '関数戻り値
        Dim vntErrMsg As String         'エラーMSG

        '初期化
        vntErrMsg = ""
        lngFncRtn = -255

        Try

            '得意先事業所CD
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "TokJigyouCd", m_Joken.BusinessCode)

            lngFncRtn = 0

        Catch oExcept As Exception

            Dim cstThisMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            vntErrMsg = oExcept.Message & vbNewLine & vbNewLine _
                      & cstThisMethod.GetMethod.ReflectedType.ToString() & vbNewLine _
                      & cstThisMethod.GetMethod.Name

        Finally

            If Not (vntErrMsg = "") Then
                MessageBox.Show(vntErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return lngFncRtn

    End Function

End Class
