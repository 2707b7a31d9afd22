' Fills the billing-summary lines of a spreadsheet invoice report, loads and saves this form's
' print-option checkboxes in an ini file, and handles the list grid, the select-all and clear
' buttons, and billing-code validation. The summary printer reads the per-billing-customer state
' in m_SeiqNow: it writes at row m_SeiqNow.cy and advances that state after every line. It also
' calls MakeNewPage whenever the line counter reaches 30. Every worker function returns 0 on
' success and -255 on failure, and reports exceptions in a message box titled C_XLS_SHEET_NM_SEI.
Option Explicit On
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports AdvanceSoftware.VBReport
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields


Partial Public Class FRM_DL18_001
    Inherits FRM_COM01_001

    '請求情報

#Region "請求内訳行の印刷処理（一括・内訳有）"


    ''' <summary>
    ''' Writes the summary block for the current billing customer into XlsxReport1. It returns 0 on
    ''' success. It returns -255 if a page break fails or an exception is raised.
    ''' </summary>
    Private Function Print_MeisaiUriGokei() As Integer
        Dim sPosName As String = ""
        Dim iRet As Integer = -255
        Try
            With XlsxReport1

                If m_Joken.injiKubunKisai Then
                    '一括→印刷区分が”記載”の場合 
                    '印刷区分が”記載”の場合は明細欄には、一括請求の販売伝票を消費税率別に
                    '売上げ額・内消費税額で記載（内消費税の記載のない場合は「含む」と記載）し、
                    '最下部に一括請求の合計売上額を記載する

                    Dim dr As DataRow() = m_dsSeq.Tables("SeqR12").Select("SEQSK_CD = '" & m_SeiqNow.SeqskCd.Trim.Replace("'", "''") & "' ")

                    ' intCnt0 indexes the SeqR12 rows selected for this billing code. Single
                    ' quotes in the code are doubled so the filter expression stays valid. The
                    ' loop below runs twice per rate row, and only the odd pass advances intCnt0.
                    Dim intCnt0 As Integer = 0

                    ' Example: a 10% row and a 0% row give 4 passes. They print net 10%, tax 10%,
                    ' then net for the 0% row, and the last pass is skipped, so 3 lines are
                    ' written before the total.
                    For i = 0 To (dr.Length * 2) - 1
                        Dim drSeiq As DataRow = dr(intCnt0)

                        ' The page check runs before every line, so no line is ever written at or
                        ' past the 30th position of a page. On a failed page break the function
                        ' exits with -255 and shows no message.
                        If m_SeiqNow.meisaiCnt >= 30 Then
                            If MakeNewPage() < 0 Then Exit Try
                        End If

                        ' The two ＊＊ marks are written before the rate test. On a skipped 0% tax
                        ' pass, cy is not advanced, so the next line written overwrites them at
                        ' the same row.
                        .Cell("**明細_記号１_課税記載", , m_SeiqNow.cy).Value = "＊＊"
                        .Cell("**明細_記号２", , m_SeiqNow.cy).Value = "＊＊"

                        ' Even passes print the tax-excluded sales amount and odd passes print the
                        ' consumption tax for the same rate row.
                        Select Case i Mod 2
                            Case 0
                                '売上額
                                Select Case True
                                    ' Padding keeps the percentage right-aligned: 100 or more gets
                                    ' no space, 10 to 99 gets one space (" 10%"), and 1 to 9 gets
                                    ' two spaces ("  8%").
                                    Case CInt(drSeiq.Item("ZEIRIT")) >= 100
                                        .Cell("**明細_合計_課税記載", , m_SeiqNow.cy).Value = "税抜売上額(" & CStr(drSeiq.Item("KAZEI_RM")) & CStr(CInt(drSeiq.Item("ZEIRIT"))) & "%)"
                                    Case 10 <= CInt(drSeiq.Item("ZEIRIT")) And CInt(drSeiq.Item("ZEIRIT")) < 100
                                        .Cell("**明細_合計_課税記載", , m_SeiqNow.cy).Value = "税抜売上額(" & CStr(drSeiq.Item("KAZEI_RM")) & " " & CStr(CInt(drSeiq.Item("ZEIRIT"))) & "%)"
                                    Case 0 <= CInt(drSeiq.Item("ZEIRIT")) And CInt(drSeiq.Item("ZEIRIT")) < 10
                                        ' A 0% rate prints only KAZEI_RM in parentheses with no
                                        ' percentage.
                                        If CInt(drSeiq.Item("ZEIRIT")) <> 0 Then
                                            .Cell("**明細_合計_課税記載", , m_SeiqNow.cy).Value = "税抜売上額(" & CStr(drSeiq.Item("KAZEI_RM")) & "  " & CStr(CInt(drSeiq.Item("ZEIRIT"))) & "%)"       '<v10.3>
                                        Else
                                            .Cell("**明細_合計_課税記載", , m_SeiqNow.cy).Value = "税抜売上額(" & CStr(drSeiq.Item("KAZEI_RM")) & ")"       '<v10.3>
                                        End If
                                End Select
                                ' ZEIOFF is the tax-excluded amount for this rate row.
                                .Cell("**明細_金額", , m_SeiqNow.cy).Value = Com06.ToCurrency(CDec(drSeiq.Item("ZEIOFF")))

                            ' Odd pass. The tax label uses the same padding rule as the sales
                            ' label.
                            Case Else
                                '消費税
                                Select Case True
                                    Case CInt(drSeiq.Item("ZEIRIT")) >= 100
                                        .Cell("**明細_合計_課税記載", , m_SeiqNow.cy).Value = "消費税額(" & CStr(drSeiq.Item("KAZEI_RM")) & CStr(CInt(drSeiq.Item("ZEIRIT"))) & "%)"
                                    Case 10 <= CInt(drSeiq.Item("ZEIRIT")) And CInt(drSeiq.Item("ZEIRIT")) < 100
                                        .Cell("**明細_合計_課税記載", , m_SeiqNow.cy).Value = "消費税額(" & CStr(drSeiq.Item("KAZEI_RM")) & " " & CStr(CInt(drSeiq.Item("ZEIRIT"))) & "%)"       '<v10.3>
                                    Case 0 <= CInt(drSeiq.Item("ZEIRIT")) And CInt(drSeiq.Item("ZEIRIT")) < 10
                                        If CInt(drSeiq.Item("ZEIRIT")) <> 0 Then
                                            .Cell("**明細_合計_課税記載", , m_SeiqNow.cy).Value = "消費税額(" & CStr(drSeiq.Item("KAZEI_RM")) & "  " & CStr(CInt(drSeiq.Item("ZEIRIT"))) & "%)"       '<v10.3>
                                        Else
                                            '0%はスキップ
                                            intCnt0 += 1

                                            ' A 0% rate has no tax line. The row index is advanced
                                            ' here because the shared increment below is bypassed,
                                            ' and MeisaiCountUp is also skipped.
                                            Continue For
                                        End If
                                End Select
                                ' IKKATUZEI is the tax amount for this rate row.
                                .Cell("**明細_金額", , m_SeiqNow.cy).Value = Com06.ToCurrency(CDec(drSeiq.Item("IKKATUZEI")))
                                intCnt0 += 1
                        End Select

                        '一行カウントアップ
                        m_SeiqNow.MeisaiCountUp()

                    Next i

                    ' The grand-total line also needs a page check, because the loop may have just
                    ' filled the page.
                    If m_SeiqNow.meisaiCnt >= 30 Then
                        If MakeNewPage() < 0 Then Exit Try
                    End If

                    .Cell("**明細_記号１_課税記載", , m_SeiqNow.cy).Value = "＊＊"
                    .Cell("**明細_記号２", , m_SeiqNow.cy).Value = "＊＊"
                    .Cell("**明細_合計", , m_SeiqNow.cy).Value = "合計売上額"
                    ' The total is the billing customer's running net total plus its running tax
                    ' total, not a sum of the SeqR12 rows printed above.
                    .Cell("**明細_金額", , m_SeiqNow.cy).Value = Com06.ToCurrency(m_SeiqNow.seqskKeiNuki + m_SeiqNow.seqskKeiZei)

                    '一行カウントアップ
                    m_SeiqNow.MeisaiCountUp()
                Else
                    'きさい以外→印刷区分が”集計”の場合
                    '印刷区分が”集計”の場合は明細欄には税抜売上額、消費税額、合計売上額　
                    '　にしなさい。
                    For i = 0 To 2
                        ' Summary mode always writes exactly three lines: net, tax and total.
                        ' These lines use the 明細_記号１ and 明細_合計 cells instead of the _課税記載 cells
                        ' used by the itemised mode.
                        If m_SeiqNow.meisaiCnt >= 30 Then
                            If MakeNewPage() < 0 Then Exit Try
                        End If

                        .Cell("**明細_記号１", , m_SeiqNow.cy).Value = "＊＊"
                        .Cell("**明細_記号２", , m_SeiqNow.cy).Value = "＊＊"

                        Select Case i
                            Case 0
                                .Cell("**明細_合計", , m_SeiqNow.cy).Value = "税抜売上額"
                                .Cell("**明細_金額", , m_SeiqNow.cy).Value = Com06.ToCurrency(m_SeiqNow.seqskKeiNuki)
                            Case 1
                                .Cell("**明細_合計", , m_SeiqNow.cy).Value = "消費税額"
                                .Cell("**明細_金額", , m_SeiqNow.cy).Value = Com06.ToCurrency(m_SeiqNow.seqskKeiZei)
                            Case 2
                                .Cell("**明細_合計", , m_SeiqNow.cy).Value = "合計売上額"
                                .Cell("**明細_金額", , m_SeiqNow.cy).Value = Com06.ToCurrency(m_SeiqNow.seqskKeiNuki + m_SeiqNow.seqskKeiZei)
                        End Select

                        '一行カウントアップ
                        m_SeiqNow.MeisaiCountUp()
                    Next i


                End If

            End With

            ' iRet is set to 0 only after every line has been written.
            iRet = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and this method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sPosName = ex.Message & vbNewLine & vbNewLine & _
                       st.GetMethod.ReflectedType.ToString & vbNewLine & _
                       st.GetMethod.Name

        Finally
            ' The message is shown only when an exception was caught. An early Exit Try leaves
            ' sPosName empty.
            If sPosName <> "" Then
                System.Windows.Forms.MessageBox.Show(sPosName, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet
    End Function

#End Region

    ''' <summary>
    ''' Report-engine errors are handed to the shared VBReport error judge together with the report
    ''' object.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

#Region "Ini関連処理"
    '初期値取得
    Private Function ReadIni() As Integer

        ' ReadIni restores the print-option checkboxes from the ini section named after this form.
        Dim strPosName As String = ""
        Dim strValue As String = ""

        Dim iRet As Integer = -255

        Try
            ' m_chkInsatuOn and m_iniKeyInsatuOn are paired by index, and both need at least two
            ' entries.
            For i = 0 To 1
                Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), strValue)
                ' Only an explicit "0" unchecks the box. An empty or missing value, or any other
                ' text, leaves it checked.
                If strValue.Trim = "0" Then
                    m_chkInsatuOn(i).Checked = False
                Else
                    m_chkInsatuOn(i).Checked = True
                End If
            Next i

            '総括請求書
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GokeiSeiqsyo", strValue)
            ' The same rule applies here: anything but "0" turns the summary-invoice option on.
            If strValue.Trim = "0" Then
                chkGokeiSeiqsyo.Checked = False
            Else
                chkGokeiSeiqsyo.Checked = True
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strPosName = ex.Message & vbNewLine & vbNewLine & _
                    st.GetMethod.ReflectedType.ToString & vbNewLine & _
                    st.GetMethod.Name

        Finally
            If strPosName <> "" Then
                System.Windows.Forms.MessageBox.Show(strPosName, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ReadIni = iRet

    End Function

    ''' <summary>
    ''' WriteIni is the mirror of ReadIni. It stores "1" or "0" under the same keys and section, so
    ''' a value saved here restores the same checkbox state on the next load.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim strPosName As String = ""

        Dim iRet As Integer = -255

        Try
            ' Each checkbox is saved under the key at the same index in m_iniKeyInsatuOn.
            For i = 0 To 1
                If m_chkInsatuOn(i).Checked = True Then
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "1")
                Else
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "0")
                End If
            Next i

            '総括請求書
            If chkGokeiSeiqsyo.Checked = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GokeiSeiqsyo", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GokeiSeiqsyo", "0")
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strPosName = ex.Message & vbNewLine & vbNewLine & _
                    st.GetMethod.ReflectedType.ToString & vbNewLine & _
                    st.GetMethod.Name

        Finally
            If strPosName <> "" Then
                MessageBox.Show(strPosName, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        WriteIni = iRet

    End Function
#End Region


#Region "画面コントロール処理"

    ''' <summary>
    ''' Selects from cell (0,0) across every row of the sheet, using ListEnd − 1 as the column span.
    ''' </summary>
    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, FRM_DL18_001.enmCol.ListEnd - 1)
    End Sub

    ''' <summary>
    ''' Clears the whole selection model, including ranges added by the select-all button.
    ''' </summary>
    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub

    ''' <summary>
    ''' Cancelling the default double-click action stops the grid from starting a cell edit. The
    ''' double-click then runs the F6 processing instead.
    ''' </summary>
    Private Sub spdBody_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdBody.CellDoubleClick
        e.Cancel = True

        SubF6Syori()
    End Sub

    ''' <summary>
    ''' Once a billing code is entered, the business-unit combo is moved to that billing customer's
    ''' JIGYOU_CD. A blank code leaves the combo unchanged.
    ''' </summary>
    Private Sub txtSeqskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCdFr.Validated
        If txtSeqskCdFr.Text.Trim <> "" Then
            FK04.FK04_GetComboSelectIndex(CObj(cboJigyou), txtSeqskCdFr.usrSeqsk.JIGYOU_CD, True, -1, 0)
        End If
    End Sub

#End Region


#Region "プロパティ"
    ''' <summary>
    ''' typSeiqInfo holds the print position and running totals for one billing customer. It is a
    ''' Structure, so a copy of it carries its own counters, and the counters must be advanced
    ''' through the field itself for changes to persist.
    ''' </summary>
    Private Structure typSeiqInfo
        ''' <summary>有無</summary>
        Public koAri As Boolean
        ''' <summary>座標</summary>
        Public cy As Integer
        ''' <summary>行数</summary>
        Public meisaiCnt As Integer
        ''' <summary>ページＮｏ</summary>
        Public pageNo As Integer
        ''' <summary>
        ''' Initialize does not clear kaisyuYmd, denTokskCd, denTokskNm1 or denTokskNm2, so these
        ''' keep the values from the previous customer until they are assigned again.
        ''' </summary>
        Public kaisyuYmd As String

        ''' <summary>請求先コード</summary>
        Public SeqskCd As String

        ''' <summary>伝票配列</summary>
        Public drDen As DataRow()
        ''' <summary>伝票の処理位置</summary>
        Public denIdx As Integer
        ''' <summary>伝票データ行数</summary>
        Public denDataNo As Integer

        ''' <summary>得意先コード</summary>
        Public denTokskCd As String
        ''' <summary>得意先名１</summary>
        Public denTokskNm1 As String
        ''' <summary>得意先名２</summary>
        Public denTokskNm2 As String
        ''' <summary>消費税計上区分</summary>
        Public tokskTaxProcFl As FKDef.genmTaxProcFl

        ''' <summary>現在の伝票日付</summary>
        Public nowDenYmd As String
        ''' <summary>現在の伝票種別</summary>
        Public nowDataKbn As MDL_DL18_001.enmDataKbn
        ''' <summary>現在の伝票ＮＯ</summary>
        Public nowDenNo As Integer
        ''' <summary>現在の伝票明細の消費税計上区分</summary>
        Public nowTaxProcFl As FKDef.genmTaxProcFl

        '２０１４．０９．１６

        ''' <summary>得意先計（税抜き）</summary>
        Public tokskKeiNuki As Decimal
        ''' <summary>得意先計（消費税）</summary>
        Public tokskKeiZei As Decimal
        ''' <summary>請求先計（税抜き）</summary>
        Public seqskKeiNuki As Decimal
        ''' <summary>請求先計（消費税）</summary>
        Public seqskKeiZei As Decimal


        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            '請求先No
            Me.koAri = False

            '座標
            Me.cy = 0

            '行数
            Me.meisaiCnt = 1

            'ページＮｏ
            Me.pageNo = 0

            ' Clearing drDen and the index fields forces the slip rows to be loaded again for the
            ' next billing customer.
            Me.SeqskCd = ""
            Me.drDen = Nothing
            Me.denIdx = 0
            Me.denDataNo = 0

            ' Both tax-posting flags start at SeiqSoto, and the current slip type starts at
            ' Uriage.
            Me.tokskTaxProcFl = FKDef.genmTaxProcFl.SeiqSoto

            Me.nowDenYmd = ""
            Me.nowDataKbn = MDL_DL18_001.enmDataKbn.Uriage
            Me.nowDenNo = 0
            Me.nowTaxProcFl = FKDef.genmTaxProcFl.SeiqSoto

            ' All four totals restart at zero, so the summary totals cover only the current
            ' billing customer.
            Me.tokskKeiNuki = 0
            Me.tokskKeiZei = 0
            Me.seqskKeiNuki = 0
            Me.seqskKeiZei = 0
        End Sub

        ''' <summary>
        ''' カウントアップ
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub MeisaiCountUp()
            '座標（一行ずつ縦へ）
            Me.cy += 2
            '行数（請求先ごと）
            Me.meisaiCnt += 1
        End Sub

        ''' <summary>
        ''' 総括請求書のカウントアップ
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub MeisaiCountUp_GokeiSeiq()
            '座標（一行ずつ縦へ）
            Me.cy += 3
            '行数（請求先ごと）
            Me.meisaiCnt += 1
        End Sub
    End Structure

    ''' <summary>
    ''' MyMode distinguishes initialisation failure (0), initial state (1) and display state (2).
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    ''' <summary>
    ''' The member order fixes the grid column indices: SeqskCd is 0 and ListEnd is the column
    ''' count, 13.
    ''' </summary>
    Private Enum enmCol As Integer
        ''' <summary>請求先コード</summary>
        SeqskCd
        ''' <summary>請求先名１</summary>
        SeqskNm1
        ''' <summary>請求先名２</summary>
        SeqskNm2
        ''' <summary>前回請求額</summary>
        Zenkai
        ''' <summary>入金額</summary>
        KonkaiNyu
        ''' <summary>繰越額</summary>
        Kurikosi
        ''' <summary>売上額（消費税抜き）</summary>
        KonkaiUri_Nuki
        ''' <summary>売上額（消費税）</summary>
        KonkaiZei
        ''' <summary>売上額（税込み）</summary>
        KonkaiUri
        ''' <summary>　残額</summary>
        KonkaiZan
        ''' <summary>発行区分</summary>
        HakkoKbnNm
        JigyouRm
        ''' <summary>グループ</summary>
        NyukinGrpKbn

        ''' <summary>
        ''' ListEnd is a count sentinel and not a real column, and the select-all button derives its
        ''' column span from it.
        ''' </summary>
        ListEnd
    End Enum
#End Region


End Class
