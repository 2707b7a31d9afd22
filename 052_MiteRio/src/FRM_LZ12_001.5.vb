' Writes rows of an Excel report through XlsxReport1 and drives the search that fills the
' on-screen grid spdMain. The print methods (detail, subtotal and carry-forward rows) share the
' row cursor m_xlsOutRowCount and the running totals in m_hinKei. Each print method writes its
' cells at the cursor, calls PrintKeisen to frame that block, and only then advances the cursor by
' m_Design_Rows. The detail and subtotal writers first call KaiPage, which starts a new page and
' resets the cursor to 0 when the block would pass m_Design_PageRow. The search runs FncErrCheck,
' then GetDaityoData, then ShowData, behind a progress form, and F1 or an OK from the detail
' dialog starts it again.
Imports AdvanceSoftware.VBReport
Partial Public Class FRM_LZ12_001
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region



#Region "エクセルシートの印刷"
    ''' <summary>
    ''' Writes one data row at the cursor and returns 0, or -255 with PO_ErrMsg filled. The cursor
    ''' advances only on success. If PrintKeisen fails it has already shown its own message, so
    ''' PO_ErrMsg stays empty while the result is -255.
    ''' </summary>
    Private Function PrintRowMeisai(ByRef PI_row As System.Data.DataRow, ByRef PO_ErrMsg As String) As Integer

        Dim Rtn As Integer = -255
        Dim L_R As Integer
        Try
            PO_ErrMsg = ""

            With Me.XlsxReport1

                ' Page check comes first: it may reset m_xlsOutRowCount to 0, so L_R must be read
                ' after it.
                Call KaiPage(0, 0)
                L_R = m_xlsOutRowCount

                ' Date and slip number are written only on the row flagged "1" as first of its
                ' group, so following rows of the same date or slip leave those cells blank.
                If CStr(PI_row.Item("YMD_FIRST_LINE")) = "1" Then
                    .Cell("**伝票日付", 0, L_R).Value = Com06_DayFmt(PI_row.Item("YMD"))
                End If
                If CStr(PI_row.Item("DEN_FIRST_LINE")) = "1" Then
                    .Cell("**伝票No", 0, L_R).Value = PI_row.Item("DEN_NO")
                End If
                .Cell("**行No", 0, L_R).Value = PI_row.Item("LINE_NO")
                .Cell("**伝区", 0, L_R).Value = CStr(PI_row.Item("DENKU_RM"))
                .Cell("**入出庫先", 0, L_R).Value = CStr(PI_row.Item("SAKI_NM"))

                ' Lot number and its sequence number are written only when the trimmed lot number
                ' is non-blank.
                If CStr(PI_row.Item("LOT_NO")).Trim <> "" Then
                    .Cell("**ロットNo", 0, L_R).Value = CStr(PI_row.Item("LOT_NO")).Trim
                    .Cell("**ロット連番", 0, L_R).Value = PI_row.Item("LOT_RENBAN")
                End If

                .Cell("**賞味期限", 0, L_R).Value = Com06_DayFmt(PI_row.Item("SELL_BY_YMD"))
                ' Each numeric cell gets its display format before its value.
                .Cell("**単価", 0, L_R).Attr.Format = gstrFmtTankaSyosuDisp
                .Cell("**単価", 0, L_R).Value = PI_row.Item("TANKA")
                .Cell("**原単価区分", 0, L_R).Value = CStr(PI_row.Item("G_TANKA_FL"))
                .Cell("**仕入数量", 0, L_R).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**仕入数量", 0, L_R).Value = PI_row.Item("SIR_SUR")
                .Cell("**仕入重量", 0, L_R).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**仕入重量", 0, L_R).Value = PI_row.Item("SIR_JUR")
                .Cell("**売上数量", 0, L_R).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**売上数量", 0, L_R).Value = PI_row.Item("URI_SUR")
                .Cell("**売上重量", 0, L_R).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**売上重量", 0, L_R).Value = PI_row.Item("URI_JUR")
                .Cell("**入出庫数量", 0, L_R).Attr.Format = gstrFmtSurSyosuDisp
                ' Net in/out quantity is NYU_SUR minus SYU_SUR, and a null side is treated as
                ' absent. For example, 10 and 3 give 7; only SYU_SUR = 3 gives -3. When both are
                ' null the cell is left unwritten.
                If IsDBNull(PI_row.Item("NYU_SUR")) = False AndAlso IsDBNull(PI_row.Item("SYU_SUR")) = False Then
                    .Cell("**入出庫数量", 0, L_R).Value = CDec(PI_row.Item("NYU_SUR")) - CDec(PI_row.Item("SYU_SUR"))
                ElseIf IsDBNull(PI_row.Item("NYU_SUR")) = False Then
                    .Cell("**入出庫数量", 0, L_R).Value = CDec(PI_row.Item("NYU_SUR"))
                ElseIf IsDBNull(PI_row.Item("SYU_SUR")) = False Then
                    .Cell("**入出庫数量", 0, L_R).Value = -CDec(PI_row.Item("SYU_SUR"))
                End If
                .Cell("**入出庫重量", 0, L_R).Attr.Format = gstrFmtJurSyosuDisp
                ' Same netting for weight as for quantity above.
                If IsDBNull(PI_row.Item("NYU_JUR")) = False AndAlso IsDBNull(PI_row.Item("SYU_JUR")) = False Then
                    .Cell("**入出庫重量", 0, L_R).Value = CDec(PI_row.Item("NYU_JUR")) - CDec(PI_row.Item("SYU_JUR"))
                ElseIf IsDBNull(PI_row.Item("NYU_JUR")) = False Then
                    .Cell("**入出庫重量", 0, L_R).Value = CDec(PI_row.Item("NYU_JUR"))
                ElseIf IsDBNull(PI_row.Item("SYU_JUR")) = False Then
                    .Cell("**入出庫重量", 0, L_R).Value = -CDec(PI_row.Item("SYU_JUR"))
                End If

                ' Balance is printed only on the row flagged as last of its date. Nulls in this
                ' row count as 0.
                If CStr(PI_row.Item("YMD_LAST_LINE")) = "1" Then
                    Dim L_SirSur As Decimal = 0
                    Dim L_SirJur As Decimal = 0
                    Dim L_UriSur As Decimal = 0
                    Dim L_UriJur As Decimal = 0
                    Dim L_NyuSur As Decimal = 0
                    Dim L_NyuJur As Decimal = 0
                    Dim L_SyuSur As Decimal = 0
                    Dim L_SyuJur As Decimal = 0
                    If IsDBNull(PI_row.Item("SIR_SUR")) = False Then L_SirSur = CDec(PI_row.Item("SIR_SUR"))
                    If IsDBNull(PI_row.Item("SIR_JUR")) = False Then L_SirJur = CDec(PI_row.Item("SIR_JUR"))
                    If IsDBNull(PI_row.Item("URI_SUR")) = False Then L_UriSur = CDec(PI_row.Item("URI_SUR"))
                    If IsDBNull(PI_row.Item("URI_JUR")) = False Then L_UriJur = CDec(PI_row.Item("URI_JUR"))
                    If IsDBNull(PI_row.Item("NYU_SUR")) = False Then L_NyuSur = CDec(PI_row.Item("NYU_SUR"))
                    If IsDBNull(PI_row.Item("NYU_JUR")) = False Then L_NyuJur = CDec(PI_row.Item("NYU_JUR"))
                    If IsDBNull(PI_row.Item("SYU_SUR")) = False Then L_SyuSur = CDec(PI_row.Item("SYU_SUR"))
                    If IsDBNull(PI_row.Item("SYU_JUR")) = False Then L_SyuJur = CDec(PI_row.Item("SYU_JUR"))

                    .Cell("**残高数量", 0, L_R).Attr.Format = gstrFmtSurSyosuDisp
                    ' Balance is the m_hinKei totals plus this row's own movements. For example,
                    ' StartZan 100, SirSur 20, UriSur 5, NyuSur 0, SyuSur 3, with this row Sir 0,
                    ' Uri 10, Nyu 4, Syu 0, gives 100+20-5+0-3+0-10+4-0 = 106.
                    .Cell("**残高数量", 0, L_R).Value = m_hinKei.StartZan + m_hinKei.SirSur - m_hinKei.UriSur + _
                                                        m_hinKei.NyuSur - m_hinKei.SyuSur + L_SirSur - L_UriSur + _
                                                        L_NyuSur - L_SyuSur
                    .Cell("**残高重量", 0, L_R).Attr.Format = gstrFmtJurSyosuDisp
                    .Cell("**残高重量", 0, L_R).Value = m_hinKei.StartZanJur + m_hinKei.SirJur - m_hinKei.UriJur + _
                                                        m_hinKei.NyuJur - m_hinKei.SyuJur + L_SirJur - L_UriJur + _
                                                        L_NyuJur - L_SyuJur
                End If
                .Cell("**受注No", 0, L_R).Value = CStr(PI_row.Item("JYU_NO_LINE_NO"))
                .Cell("**備考", 0, L_R).Value = CStr(PI_row.Item("BIKOU"))
            End With

            ' Borders must be drawn before the cursor moves, because PrintKeisen frames the block
            ' at the current m_xlsOutRowCount.
            If PrintKeisen() < 0 Then Exit Try

            m_xlsOutRowCount += m_Design_Rows

            Rtn = 0

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the current method, so the message names this class
            ' and method.
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                       & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                       & st.GetFrame(0).GetMethod.Name
        Finally

        End Try

        PrintRowMeisai = Rtn

    End Function


    ''' <summary>
    ''' Writes the subtotal row for the current item from the m_hinKei totals. It uses the same
    ''' cursor, border and return pattern as PrintRowMeisai.
    ''' </summary>
    Private Function PrintRowKei(ByRef PO_ErrMsg As String) As Integer

        Dim Rtn As Integer = -255
        Dim L_R As Integer
        Try
            PO_ErrMsg = ""
            With Me.XlsxReport1

                Call KaiPage(0, 0)
                L_R = m_xlsOutRowCount

                .Cell("**入出庫先", 0, L_R).Value = "＊　" & m_hinKei.HinRm & "計　＊"

                .Cell("**仕入数量", 0, L_R).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**仕入数量", 0, L_R).Value = m_hinKei.SirSur
                .Cell("**仕入重量", 0, L_R).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**仕入重量", 0, L_R).Value = m_hinKei.SirJur
                .Cell("**売上数量", 0, L_R).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**売上数量", 0, L_R).Value = m_hinKei.UriSur
                .Cell("**売上重量", 0, L_R).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**売上重量", 0, L_R).Value = m_hinKei.UriJur
                .Cell("**入出庫数量", 0, L_R).Attr.Format = gstrFmtSurSyosuDisp
                ' Net in/out is the in total minus the out total, with no null handling because
                ' the m_hinKei fields are read directly.
                .Cell("**入出庫数量", 0, L_R).Value = m_hinKei.NyuSur - m_hinKei.SyuSur
                .Cell("**入出庫重量", 0, L_R).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**入出庫重量", 0, L_R).Value = m_hinKei.NyuJur - m_hinKei.SyuJur

                .Cell("**残高数量", 0, L_R).Attr.Format = gstrFmtSurSyosuDisp
                ' Closing balance is the opening balance plus purchases minus sales plus in minus
                ' out. Unlike the detail row, no current-row figures are added.
                .Cell("**残高数量", 0, L_R).Value = m_hinKei.StartZan + m_hinKei.SirSur - m_hinKei.UriSur + _
                                                    m_hinKei.NyuSur - m_hinKei.SyuSur
                .Cell("**残高重量", 0, L_R).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**残高重量", 0, L_R).Value = m_hinKei.StartZanJur + m_hinKei.SirJur - m_hinKei.UriJur + _
                                                    m_hinKei.NyuJur - m_hinKei.SyuJur


                ' Bold range covers the same rows PrintKeisen frames: from m_Design_StartRow +
                ' cursor - 1 through m_Design_Rows - 1 further rows, across columns 1 to
                ' m_Design_Cols.
                Dim L_CellTopRang As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                .Pos(1, L_CellTopRang, m_Design_Cols, L_CellTopRang + (m_Design_Rows - 1)).Attr.FontStyle = FontStyle.Bold


            End With

            If PrintKeisen() < 0 Then Exit Try

            m_xlsOutRowCount += m_Design_Rows

            Rtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                       & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                       & st.GetFrame(0).GetMethod.Name
        Finally

        End Try

        PrintRowKei = Rtn

    End Function

    ''' <summary>
    ''' Writes the carry-forward row holding only the opening balances. There is no KaiPage call
    ''' here, so the row goes at the current cursor with no page-overflow check.
    ''' </summary>
    Private Function PrintRowKurikosi(ByRef PO_ErrMsg As String) As Integer

        Dim Rtn As Integer = -255
        Dim L_R As Integer
        Try
            PO_ErrMsg = ""
            With Me.XlsxReport1

                L_R = m_xlsOutRowCount

                .Cell("**入出庫先", 0, L_R).Value = "【繰越】"

                .Cell("**残高数量", 0, L_R).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**残高数量", 0, L_R).Value = m_hinKei.StartZan
                .Cell("**残高重量", 0, L_R).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**残高重量", 0, L_R).Value = m_hinKei.StartZanJur

            End With

            If PrintKeisen() < 0 Then Exit Try

            m_xlsOutRowCount += m_Design_Rows

            Rtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                       & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                       & st.GetFrame(0).GetMethod.Name
        Finally

        End Try

        PrintRowKurikosi = Rtn

    End Function


    ''' <summary>
    ''' Starts a new page when forced or when the next block does not fit, then refills the page
    ''' header cells and returns True. Otherwise it changes nothing and returns False.
    ''' </summary>
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, _
                             ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        Dim b As Boolean = False

        ' With m_Design_StartRow 6, m_Design_Rows 2 and m_Design_PageRow 50, a cursor of 43 gives
        ' rows 49–50 and fits. A cursor of 44 gives a top of 50, which is >= 50, so a page break
        ' is taken.
        Dim l_Top As Integer = m_xlsOutRowCount + m_Design_StartRow
        Dim L_Bottom As Integer = l_Top + (m_Design_Rows - 1)

        With Me.XlsxReport1
            If PI_MustKaiPage = True Or _
                l_Top >= m_Design_PageRow Or L_Bottom > m_Design_PageRow Then

                .Page.Next(True)
                ' The new page repeats template rows 1 through m_Design_PageRow, which is why the
                ' header cells below are rewritten on every page.
                .Page.Repeat(1, m_Design_PageRow)

                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                .Cell("**倉庫コード", 0, 0).Value = m_hinKei.SoukoCd
                .Cell("**倉庫略名", 0, 0).Value = m_hinKei.SoukoRm

                .Cell("**条件", 0, 0).Value = m_prtJoken
                ' Invariant culture keeps the "/" separators in the printed date whatever the
                ' machine's regional settings are.
                .Cell("**作成日", 0, 0).Value = Now().ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                .Cell("**商品コード", 0, 0).Value = m_hinKei.HinCd
                .Cell("**商品カナ", 0, 0).Value = m_hinKei.HinKm
                .Cell("**商品名_規格・型番", 0, 0).Value = m_hinKei.HinNm & " " & m_hinKei.Kikaku

                ' The sheet-name cell is set only when requested, from warehouse and item short
                ' names joined by "_".
                If PI_ReplaceKaiSheetNm = True Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = _
                        m_hinKei.SoukoRm & "_" & m_hinKei.HinRm
                End If

                ' Reset so the first block on the new page lands at the template's first detail
                ' position.
                m_xlsOutRowCount = 0

                b = True
            End If
        End With

        Return b

    End Function


    ''' <summary>
    ''' Draws thin black borders around the m_Design_Rows-high block at the current cursor. It
    ''' returns 0, or -255 after showing the error itself in Finally.
    ''' </summary>
    Private Function PrintKeisen() As Integer

        Dim Rtn As Integer = -255
        Dim L_MySyoriNm As String = ""
        Try
            With Me.XlsxReport1

                ' Block rows run from m_Design_StartRow + m_xlsOutRowCount - 1 to that plus
                ' m_Design_Rows - 1. With StartRow 6, cursor 0 and Rows 2, that is rows 5 to 6.
                With .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1))
                    .Attr.LineRight(BorderStyle.Thin, xlColor.Black)
                End With

                ' Top line goes on the first row of the block only, and bottom line on its last
                ' row only, so multi-row blocks have no inner horizontal lines.
                With .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1)
                    .Attr.LineTop(BorderStyle.Thin, xlColor.Black)
                End With

                With .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1), m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1))
                    .Attr.LineBottom(BorderStyle.Thin, xlColor.Black)
                End With


                ' Left edge on column 1 and right edge on column m_Design_Cols close the frame on
                ' both sides.
                With .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, 1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1))
                    .Attr.LineLeft(BorderStyle.Thin, xlColor.Black)
                End With

                With .Pos(m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1))
                    .Attr.LineRight(BorderStyle.Thin, xlColor.Black)
                End With

            End With

            Rtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            L_MySyoriNm = ex.Message & vbNewLine & vbNewLine _
                       & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                       & st.GetFrame(0).GetMethod.Name
        Finally
            If L_MySyoriNm <> "" Then MessageBox.Show(L_MySyoriNm, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        PrintKeisen = Rtn

    End Function


    ''' <summary>
    ''' Report engine errors are handed to the shared judging routine along with the report object.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

#End Region


#Region "エラーチェック処理"

    ''' <summary>
    ''' Validates the search inputs in order, and the first failure wins: it focuses the offending
    ''' box and shows one message. Returns 0 only when every check passes.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim Rtn As Integer = -255
        Dim L_MySyoriNm As String = ""
        Try

            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                L_MySyoriNm = "期間を指定してください"

            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                L_MySyoriNm = "期間を指定してください"

                '期間範囲
            ElseIf Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanTo
                L_MySyoriNm = "期間の範囲指定が不正です"

                '商品範囲
            ElseIf Trim(txtHinCdFr.Text) <> "" And Trim(txtHinCdTo.Text) <> "" AndAlso txtHinCdFr.Text > txtHinCdTo.Text Then
                Me.ActiveControl = txtHinCdFr
                L_MySyoriNm = "商品の範囲指定が不正です"

            Else
                ' Exit Try skips the message block below. Finally then sees an empty L_MySyoriNm
                ' and shows nothing.
                Rtn = 0
                Exit Try
            End If

            '-------------------------------
            '「検索ボタン」クリック中断
            '-------------------------------
            Me.Enabled = True
            ' The form and cursor are restored here because btnSearch_Click disabled them before
            ' calling.
            Me.Cursor = Cursors.Default
            MessageBox.Show(L_MySyoriNm, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Cleared so Finally does not show the same message a second time.
            L_MySyoriNm = ""

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()
            L_MySyoriNm = ex.Message & vbNewLine & vbNewLine _
                       & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                       & st.GetFrame(0).GetMethod.Name

        Finally

            If L_MySyoriNm <> "" Then MessageBox.Show(L_MySyoriNm, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        FncErrCheck = Rtn

    End Function

#End Region

#Region "キーイベント"
    Private Sub FRM_LZ12_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while a custom control's dropdown is open, so Enter and F1 stay with
        ' that dropdown.
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then

            If Me.Enabled = True Then

                Select Case e.KeyCode
                    Case Keys.Enter
                        Dim L_ActiveControlNm As String = Me.ActiveControl.Name

                        Select Case L_ActiveControlNm
                            ' Enter on the preview checkbox moves focus to the next control
                            ' instead of acting on the checkbox.
                            Case "chkPreview"
                                e.Handled = True
                                Call Me.SelectNextControl(chkPreview, True, True, True, True)

                        End Select

                    Case Keys.F1

                        e.Handled = True
                        ' F1 runs the same search as clicking the search button.
                        Call btnSearch_Click(Nothing, Nothing)

                End Select

            End If

        End If

    End Sub
#End Region


#Region "ファンクションキー"

    ''' <summary>
    ''' Opens the detail dialog modally. Only an OK result reruns the search.
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyosai.Click

        Dim L_MySyoriNm As String = ""
        Dim MyFrm_Sub As FRM_LZ12_002 = Nothing

        Try

            MyFrm_Sub = New FRM_LZ12_002()

            If MyFrm_Sub.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Call btnSearch_Click(Nothing, Nothing)
                ' Leaving through Exit Sub still runs Finally, so the dialog is disposed on every
                ' path.
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            L_MySyoriNm = ex.Message & vbNewLine & vbNewLine _
                       & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                       & st.GetFrame(0).GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If L_MySyoriNm <> "" Then MessageBox.Show(L_MySyoriNm, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If MyFrm_Sub IsNot Nothing Then
                MyFrm_Sub.Dispose()
                MyFrm_Sub = Nothing
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Validates, clears the grid, loads the data, fills the grid and then leaves the form enabled
    ''' in display mode. Any failure stops at the step that failed.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Dim L_MySyoriNm As String = ""

        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If FncErrCheck() < 0 Then Exit Try

            lblCase.Visible = False

            spdMain.Visible = False
            ' Sheet 0 is emptied and kept. Every later sheet is deleted by repeatedly removing
            ' index 1, which shifts down each time: with 4 sheets, 3 removals leave only sheet 0.
            spdMain.Sheets(0).RowCount = 0
            For L_cnt As Integer = 1 To spdMain.Sheets.Count - 1
                spdMain.Sheets.RemoveAt(1)
            Next

            Dim L_FRM_001 As Form = Me

            ' The progress form has two stages, one for fetching and one for displaying the data.
            m_frmSyori = New FRM_COM09_001(L_FRM_001, True, {"データ取得中", "データ表示中"})
            Call m_frmSyori.SetBarValue(1, 0, 0)

            '-------------------------------
            '大帳データ取得
            '-------------------------------
            If GetDaityoData() < 0 Then Exit Try

            '-------------------------------
            '明細データセット
            '-------------------------------
            If ShowData() < 0 Then Exit Try


            ' When the result sits on a sheet after the first and has rows, scroll to the top-left
            ' and select the first cell. Otherwise fall back to showing sheet 0.
            If spdMain.ActiveSheetIndex > 0 AndAlso spdMain.ActiveSheet.RowCount > 0 Then
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Else
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheetIndex = 0

            End If

            Call FK01_FncToTopGamen(Me.Handle, L_MySyoriNm)

            ' On success the progress form is closed and cleared here, so the Finally block below
            ' skips it.
            Call m_frmSyori.Close()
            m_frmSyori = Nothing
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            L_MySyoriNm = ex.Message & vbNewLine & vbNewLine _
                       & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                       & st.GetFrame(0).GetMethod.Name
        Finally
            Try
                ' The progress form is still set only after an early exit or an exception. Errors
                ' while closing it are swallowed so the form is still re-enabled and any message
                ' still shown.
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    Call m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If L_MySyoriNm <> "" Then MessageBox.Show(L_MySyoriNm, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub


    ''' <summary>
    ''' These overrides are empty, so the base class's versions of these handlers do not run for
    ''' this form.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub


    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub


#End Region

End Class
