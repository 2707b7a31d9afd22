' Builds the pages of the sales results report in the XlsxReport1 component, draws row borders,
' computes a gross margin rate and keeps two form settings in the program's INI file. MakeNewPage
' opens or advances a page, fills the header cells from the m_Joken conditions and resets
' m_xlsOutRowCount. PrintKeisen reads that counter, together with m_Design_StartRow, to place its
' borders on the rows written since the page began. WriteIni stores KaiSheet and chkPreview as "1"
' or "0" under the form's name, and ReadIni reads them back. The Integer functions return 0 on
' success, and -255 after showing a warning box when an exception is caught.
Imports AdvanceSoftware.VBReport
Partial Public Class SalesPerformanceForm
    Inherits FRM_COM01_001

    ''//----------------------------------------------------------------------------
    ''// 共通　定数
    ''//----------------------------------------------------------------------------
    ''//----------------------------------------------------------------------------
    ''// 共通　モジュール変数
    ''//----------------------------------------------------------------------------

    Private Function MakeNewPage(ByVal PI_IsFirst As Boolean, ByVal PI_dr As DataRow, ByVal PI_ForExcel As Boolean) As Boolean
        ' Rtn is never changed, so the function returns False on every path and callers get no
        ' success signal from it.
        Dim Rtn As Boolean = False    ''//戻り値

        With XlsxReport1
            ''//----------------------------------------------------------------------------
            ''// 出力書式設定：設計書テンプレートシート先頭行
            ''//----------------------------------------------------------------------------
            If (PI_IsFirst = True) Then
                ' The first page starts on the design sheet at row 1. Every later call moves on to
                ' the next page instead of starting again.
                .Page.Start(Me.m_Design_ShtNm, "1")
            Else
                .Page.Next(True)
            End If
            ''//----------------------------------------------------------------------------
            ''// 帳票１頁
            ''//----------------------------------------------------------------------------
            .Page.Repeat(1, Me.m_Design_PageRow)
            .Cell("**会社コード").Value = gstrKaiCd
            .Cell("**会社略名").Value = gstrKaiMei
            ' The title takes the text of the combo item at index m_Joken.Tyohyo, so Tyohyo must
            ' be a valid item index.
            .Cell("**タイトル").Value = "売上実績表" & "(" & Me.cboTyohyo.Items(m_Joken.Tyohyo).Text & ")"
            ' PI_dr is read only here and in the sheet-name cell, and only when Tyohyo is above 4
            ' with KaiSheet on. CStr throws on DBNull, so the SYUKEI columns need values on that
            ' path.
            If m_Joken.Tyohyo > 4 And m_Joken.KaiSheet = True Then
                .Cell("**集計1").Value = CStr(PI_dr("SYUKEI_1")) & " : " & CStr(PI_dr("SYUKEI_NM_1"))
            End If
            .Cell("**範囲FromTo1").Value = "範囲 ： " & m_Joken.TitleNmFr & "～" & m_Joken.TitleNmTo
            .Cell("**範囲FromTo2").Value = "範囲 ： " & m_Joken.TitleNmFr2 & "～" & m_Joken.TitleNmTo2

            .Cell("**集計期間1").Value = "集計期間1 : " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo)
            ' When UseKikan2 is off, the second period cell keeps whatever the template holds.
            If m_Joken.UseKikan2 Then
                .Cell("**集計期間2").Value = "集計期間2 : " & Com06_DayFmt(m_Joken.KikanFr2) & "～" & Com06_DayFmt(m_Joken.KikanTo2)
            End If

            ' Column headings depend on the report type and on KaiSheet. For example, HinLot with
            ' KaiSheet on shows only "LotNo" because the group key is already in the 集計1 cell.
            ' Other types above 4 with KaiSheet off show lblTitle and lblTitle2 pairs. Types 4 and
            ' below set only the first pair.
            If m_Joken.Tyohyo > 4 Then
                If m_Joken.Tyohyo = SalesSummaryReport.ReportType.HinLot Then
                    If m_Joken.KaiSheet Then
                        .Cell("**コードタイトル").Value = "LotNo"
                        .Cell("**名称タイトル").Value = ""

                        .Cell("**コードタイトル2").Value = ""
                        .Cell("**名称タイトル2").Value = ""
                    Else
                        .Cell("**コードタイトル").Value = Me.lblTitle.Text & "コード"
                        .Cell("**名称タイトル").Value = Me.lblTitle.Text & "名"

                        .Cell("**コードタイトル2").Value = "LotNo."
                        .Cell("**名称タイトル2").Value = ""
                    End If
                Else
                    If m_Joken.KaiSheet Then
                        .Cell("**コードタイトル").Value = Me.lblTitle2.Text & "コード"
                        .Cell("**名称タイトル").Value = Me.lblTitle2.Text & "名"

                        .Cell("**コードタイトル2").Value = ""
                        .Cell("**名称タイトル2").Value = ""
                    Else
                        .Cell("**コードタイトル").Value = Me.lblTitle.Text & "コード"
                        .Cell("**名称タイトル").Value = Me.lblTitle.Text & "名"

                        .Cell("**コードタイトル2").Value = Me.lblTitle2.Text & "コード"
                        .Cell("**名称タイトル2").Value = Me.lblTitle2.Text & "名"
                    End If
                End If
            Else
                .Cell("**コードタイトル").Value = Me.lblTitle.Text & "コード"
                .Cell("**名称タイトル").Value = Me.lblTitle.Text & "名"
            End If
            ' Both quantity headings are blanked, not left as in the template, when Hyoji_HinType
            ' is off.
            If m_Joken.Hyoji_HinType Then
                .Cell("**集計項目タイトル").Value = "売上数量"
                .Cell("**集計項目タイトル2").Value = "売上数量"
            Else
                .Cell("**集計項目タイトル").Value = ""
                .Cell("**集計項目タイトル2").Value = ""
            End If
            ' The sheet-name cell is set only for Excel output. With one sheet per group, each
            ' group's name becomes its sheet name; otherwise every page uses the report title.
            If PI_ForExcel Then
                If m_Joken.Tyohyo > 4 AndAlso m_Joken.KaiSheet Then
                    .Cell("**エクセル出力時改シート名").Value = PI_dr("SYUKEI_NM_1")
                Else
                    .Cell("**エクセル出力時改シート名").Value = "売上実績表"
                End If
            End If
            ''//----------------------------------------------------------------------------
            ''// システム日付
            ''//----------------------------------------------------------------------------
            .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
            ''//----------------------------------------------------------------------------
            ''// Excel行数カウント：クリア
            ''//----------------------------------------------------------------------------
            m_xlsOutRowCount = 0
        End With

        ' m_xlsOutRowCount was cleared above, so PrintKeisen measures its rows from this page's
        ' start row.
        Return Rtn
    End Function


    ''' <summary>
    ''' Boxes two rows: EYA, the last row written, and CYA, the row after it. For example, start row
    ''' 8 with 3 rows written gives EYA 10 and CYA 11. The function returns 0, or -255 after a
    ''' warning box.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim strMsg As String = ""
        Dim rtn As Integer = -255
        Try
            With Me.XlsxReport1
                ' This line style is used for every border drawn below.
                Dim KUGIRI_SEN As AdvanceSoftware.VBReport.BorderStyle = CType(16777216, AdvanceSoftware.VBReport.BorderStyle)
                Dim X1 As Integer
                Dim EYA As Integer = m_Design_StartRow + Me.m_xlsOutRowCount - 1
                Dim X2 As Integer
                Dim CYA As Integer = EYA + 1
                ' The column blocks differ by sheet. C_XLS_SHEET_NM_1 uses columns 1–5 and 6–13,
                ' and any other sheet uses 1–4, 5–6 and 7–14. Each block gets top, bottom, left
                ' and right lines over the two rows.
                If m_Design_ShtNm = C_XLS_SHEET_NM_1 Then
                    X1 = 1 : X2 = 5

                    .Pos(X1, EYA, X2, EYA).Attr.LineTop(KUGIRI_SEN, xlColor.Black)
                    .Pos(X1, CYA, X2, CYA).Attr.LineBottom(KUGIRI_SEN, xlColor.Black)
                    .Pos(X1, EYA, X1, CYA).Attr.LineLeft(KUGIRI_SEN, xlColor.Black)
                    .Pos(X2, EYA, X2, CYA).Attr.LineRight(KUGIRI_SEN, xlColor.Black)

                    X1 = 6 : X2 = 13
                    .Pos(X1, EYA, X2, CYA).Attr.LineRight(KUGIRI_SEN, xlColor.Black)
                    .Pos(X1, EYA, X2, EYA).Attr.LineTop(KUGIRI_SEN, xlColor.Black)
                    .Pos(X1, CYA, X2, CYA).Attr.LineBottom(KUGIRI_SEN, xlColor.Black)
                    .Pos(X1, EYA, X1, CYA).Attr.LineLeft(KUGIRI_SEN, xlColor.Black)
                    .Pos(X2, EYA, X2, CYA).Attr.LineRight(KUGIRI_SEN, xlColor.Black)
                Else
                    X1 = 1 : X2 = 4

                    .Pos(X1, EYA, X2, EYA).Attr.LineTop(KUGIRI_SEN, xlColor.Black)
                    .Pos(X1, CYA, X2, CYA).Attr.LineBottom(KUGIRI_SEN, xlColor.Black)
                    .Pos(X1, EYA, X1, CYA).Attr.LineLeft(KUGIRI_SEN, xlColor.Black)
                    .Pos(X2, EYA, X2, CYA).Attr.LineRight(KUGIRI_SEN, xlColor.Black)

                    X1 = 5 : X2 = 6

                    .Pos(X1, EYA, X2, EYA).Attr.LineTop(KUGIRI_SEN, xlColor.Black)
                    .Pos(X1, CYA, X2, CYA).Attr.LineBottom(KUGIRI_SEN, xlColor.Black)
                    .Pos(X1, EYA, X1, CYA).Attr.LineLeft(KUGIRI_SEN, xlColor.Black)
                    .Pos(X2, EYA, X2, CYA).Attr.LineRight(KUGIRI_SEN, xlColor.Black)

                    X1 = 7 : X2 = 14

                    .Pos(X1, EYA, X2, CYA).Attr.LineRight(KUGIRI_SEN, xlColor.Black)
                    .Pos(X1, EYA, X2, EYA).Attr.LineTop(KUGIRI_SEN, xlColor.Black)
                    .Pos(X1, CYA, X2, CYA).Attr.LineBottom(KUGIRI_SEN, xlColor.Black)
                    .Pos(X1, EYA, X1, CYA).Attr.LineLeft(KUGIRI_SEN, xlColor.Black)
                    .Pos(X2, EYA, X2, CYA).Attr.LineRight(KUGIRI_SEN, xlColor.Black)
                End If

            End With

            rtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            ' strMsg is set only in the Catch block, so the warning appears only after an
            ' exception.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 荒利率計算
    ''' </summary>
    Public Function CalcArariRitu(PI_Kin As Decimal, PI_Genka As Decimal) As Decimal
        ' The margin is (sales − cost) / sales, rounded at 3 places in the Down mode and then
        ' multiplied by 100. For example, sales 1000 and cost 880 give 0.12, which becomes 12.
        ' Zero sales returns 0 to avoid division by zero. A cost above sales gives a negative
        ' rate.
        Dim rtn As Decimal

        If PI_Kin = 0 Then
            rtn = 0
        Else
            rtn = CDec(COM07_RoundDecimal(((PI_Kin - PI_Genka) / PI_Kin), 3, Com07.Com07_RoundKbn.Down, False)) * 100
        End If

        Return rtn

    End Function

    Private Function ReadIni() As Integer
        Dim strMsg As String = ""
        Dim strData As String = ""
        Dim rtn As Integer = -255

        Try
            ' KaiSheet turns off only when the read succeeds and returns exactly "0". A missing
            ' key, a failed read or any other text leaves it on. And evaluates both sides, which
            ' is harmless because strData is only compared.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "KaiSheet", strData) = 0 And strData = "0") Then
                m_Joken.KaiSheet = False
            Else
                m_Joken.KaiSheet = True
            End If

            ' chkPreview follows the same rule, so it defaults to checked when no setting has been
            ' saved.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkPreview", strData) = 0 And strData = "0") Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            rtn = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return rtn
    End Function

    Private Function WriteIni() As Integer
        Dim strMsg As String = ""
        Dim rtn As Integer = -255

        Try
            ' Values are written as "1" or "0" so that ReadIni's test against "0" restores them
            ' exactly.
            If m_Joken.KaiSheet Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KaiSheet", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KaiSheet", "0")
            End If

            If Me.chkPreview.Checked Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkPreview", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkPreview", "0")
            End If

            rtn = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return rtn
    End Function

End Class
