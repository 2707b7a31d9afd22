' Handles this form's spreadsheet report paging, report errors, grid-row name display and
' disposal. KaiPage starts a new report page when forced or when the rows about to be written
' would not fit. It then refills the header cells, resets the shared row counter m_xlsOutRowCount
' to m_Design_StartRow and increments m_outPageCount. m_Design_PageRow, m_Design_StartRow and
' m_drHanbNdo must be set before any call, and cboSetlYmd must have a selected item.
Partial Public Class BudgetRegistrationForm
    Inherits FRM_COM01_001

#Region "メンバー"

#End Region

#Region " BuiltRep:自動生成    ******************************************************************"
    '******************************************************************************************
    '*
    '*                 BuiltRep : 自動生成（エクセル帳票　改ページ処理用）
    '*  
    '*        戻り値：改ページを行ったか否か
    '******************************************************************************************
    Private Function KaiPage(ByVal PI_AddRow As Integer,
                             ByVal PI_MustKaiPage As Boolean) As Boolean
        Dim l_Sheet As AdvanceSoftware.VBReport.CellReport

        ' False is returned when the current page still has room, so callers know no page break
        ' happened.
        KaiPage = False

        l_Sheet = XlsxReport1

        '強制改ページか、行オーバーをした場合は改ページ
        If PI_MustKaiPage = True _
            Or (m_xlsOutRowCount >= (m_Design_PageRow - 1)) _
            Or ((m_xlsOutRowCount + PI_AddRow) > (m_Design_PageRow - 1)) _
        Then

            ' Breaks when forced, when the count has reached m_Design_PageRow - 1, or when adding
            ' PI_AddRow would pass it; with PageRow 40, count 35 and AddRow 5, 40 > 39 so a break
            ' occurs.
            l_Sheet.Page.Next(True)
            l_Sheet.Page.Repeat(1, m_Design_PageRow)

            '会社情報
            l_Sheet.Cell("**会社コード").Value = gstrKaiCd
            l_Sheet.Cell("**会社略名").Value = gstrKaiRyk
            ' Throws if nothing is selected in cboSetlYmd.
            l_Sheet.Cell("**決算年月日").Value = cboSetlYmd.SelectedItem.Text
            '規格タイトルの設定
            l_Sheet.Cell("**規格・型番名称").Value = gstrKIKAKU_TITLE
            '作成日
            l_Sheet.Cell("**作成日").Value = Format(Now, "yyyy/MM/dd") & "作成"

            '半期月度の設定
            For i As Integer = 1 To 12
                ' A blank month entry leaves that month column's label empty instead of failing in
                ' CInt.
                If Trim(m_drHanbNdo("MON_SIMYMD_" & CStr(i))) = "" Then
                    l_Sheet.Cell("**" & CStr(i) & "月目").Value = ""
                Else
                    ' Characters 5–6 are taken as the month; "07" becomes "7月度" because CInt drops
                    ' the leading zero.
                    Dim strSiMNN As String = Mid(m_drHanbNdo("MON_SIMYMD_" & CStr(i)), 5, 2)
                    l_Sheet.Cell("**" & CStr(i) & "月目").Value = CStr(CInt(strSiMNN)) & "月度"
                End If
            Next i

            ' Writing on the new page resumes at the design start row.
            m_xlsOutRowCount = m_Design_StartRow

            '改ページ数をカウント
            m_outPageCount += 1

            ' True tells the caller a new page was started and the header was rewritten.
            KaiPage = True

        End If

        l_Sheet = Nothing

    End Function
#End Region

#Region " BuiltRep:自動生成  #####################################################################"
    '###########################################################################################
    '#
    '#                  Built-Rep : XLSXReport1 クラスイベント
    '#
    '###########################################################################################

    '==================================================================
    '
    '   メソッド名 : XlsxReport1_Error
    '
    '   機能    : レポートエラー時の処理を行う。
    '
    '
    '   Arguments : sender  発生源
    '               e       発生したイベント
    '
    '   Returns   : 無し    [  ]
    '
    '==================================================================
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        'エラー原因が明らかな場合、所定のメッセージを表示
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

#End Region

#Region " BuiltRep:自動生成    ******************************************************************"
    '******************************************************************************************
    '*
    '*                 BuiltRep : 自動生成（フォーム：スプレッド)
    '*  
    '*        説  明:
    '******************************************************************************************
    Private Sub SetCurrentName(ByVal PI_Row As Integer)
        ' The label shows the text of grid columns 1 and 2 for the given row, joined by a single
        ' space.
        lblCurrentName.Text = CStr(spdMaster.ActiveSheet.Cells(PI_Row, 1).Text) & Space(1) & CStr(spdMaster.ActiveSheet.Cells(PI_Row, 2).Text)
    End Sub
#End Region

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not on the finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
