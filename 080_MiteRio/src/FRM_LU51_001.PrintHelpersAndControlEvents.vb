' Lays out a multi-page spreadsheet report through XlsxReport1 and handles the input controls of
' its condition form. KaiPage compares the shared row counter m_xlsOutRowCount, offset by
' m_Design_StartRow, against m_Design_PageRow. When a page is full or a break is forced, it first
' calls PrintKeisen to rule borders around the rows already written on that page, then moves to a
' new page, refills the header cells and resets the counters. Both methods depend on
' m_xlsOutRowCount counting the rows written so far and on m_Joken.Tyohyo choosing between summary
' and detail layouts. The event handlers keep the To fields of each range from falling below the
' From fields, right-pad order numbers to nine characters, open an order lookup, and allow
' item-code entry only for the line-number report types.
Partial Public Class FRM_LU51_001
    Inherits MiteRio.FRM_COM01_001

    '改ページ処理
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean _
                    , ByVal PI_ForExcel As Boolean _
                    , ByRef PO_firstPrnRow As Integer _
                    ) As Boolean

        ' Returns True only when a page break was carried out; in that case PO_firstPrnRow is also
        ' reset to 0, which PrintKeisen treats as the first printed row of the new page.
        Dim strMSG As String = ""
        Dim blnKaiPage As Boolean = False
        Dim intPageNo As Integer
        Try
            ' This is the sheet row about to be written, not a page number. For example, with
            ' start row 5 and 40 rows written it is 45, and a page limit of 45 triggers the break.
            intPageNo = m_xlsOutRowCount + m_Design_StartRow
            With XlsxReport1
                If PI_MustKaiPage = True Or _
                    intPageNo >= m_Design_PageRow Then

                    '伝票№の縦線
                    m_xlsOutRowCount -= 1

                    ' On a negative result, control jumps past the Return, so the function ends
                    ' with its default False and no new page is started.
                    If PrintKeisen(PO_firstPrnRow, PI_ForExcel) < 0 Then GoTo EndSub

                    .Page.Next(True)
                    .Page.Repeat(1, m_Design_PageRow)

                    'タイトル
                    Select Case m_Joken.Tyohyo
                        Case TyohyoSyu.JyuLineNoGokei
                            If m_Joken.UriTiahi = True Then
                                .Cell("**タイトル").Value = "受注行No別売上・原価表（合計表）"
                            Else
                                .Cell("**タイトル").Value = "受注行No別原価表（合計表）"
                            End If
                        Case TyohyoSyu.JyuLineNoMeisai
                            If m_Joken.UriTiahi = True Then
                                .Cell("**タイトル").Value = "受注行No別売上・原価表（明細表）"
                            Else
                                .Cell("**タイトル").Value = "受注行No別原価表（明細表）"
                            End If
                        Case TyohyoSyu.JyuNoGokei
                            If m_Joken.UriTiahi = True Then
                                .Cell("**タイトル").Value = "受注No別売上・原価表（合計表）"
                            Else
                                .Cell("**タイトル").Value = "受注No別原価表（合計表）"
                            End If
                        Case Else 'TyohyoSyu.JyuNoMeisai
                            If m_Joken.UriTiahi = True Then
                                .Cell("**タイトル").Value = "受注No別売上・原価表（明細表）"
                            Else
                                .Cell("**タイトル").Value = "受注No別原価表（明細表）"
                            End If
                    End Select

                    '会社コード・略名
                    .Cell("**会社コード").Value = gstrKaiCd
                    .Cell("**会社略名").Value = gstrKaiRyk

                    '条件
                    .Cell("**条件").Value = m_prtJoken

                    '作成日
                    .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                    If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai Then
                        .Cell("**受注Noタイトル").Value = "受注No-行No"
                    Else
                        .Cell("**受注Noタイトル").Value = "受注No"
                    End If

                    ' With UriTiahi set, every heading switches from order wording to sales
                    ' wording, matching the sales variant of the title.
                    If m_Joken.UriTiahi = True Then
                        .Cell("**受注日タイトル").Value = "売上日"
                        .Cell("**受注数量タイトル").Value = "売上数量"
                        .Cell("**受注単価タイトル").Value = "売上単価"
                        .Cell("**受注金額タイトル").Value = "売上金額"
                    Else
                        .Cell("**受注日タイトル").Value = "受注日"
                        .Cell("**受注数量タイトル").Value = "受注数量"
                        .Cell("**受注単価タイトル").Value = "受注単価"
                        .Cell("**受注金額タイトル").Value = "受注金額"
                    End If

                    ' Resetting both counters makes the next row print at m_Design_StartRow of the
                    ' new page.
                    m_xlsOutRowCount = 0
                    PO_firstPrnRow = 0
                    blnKaiPage = True

                End If
            End With
            Return blnKaiPage

EndSub:
        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     sf.GetMethod().Name

        Finally
            ' strMSG is set only in the Catch block, so the warning appears only after an
            ' exception.
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Modes of the form: initialisation failed, initialised, and displaying.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Column indices for the summary layout. Values start at 0, so ListEnd equals the number of
    ''' columns before it, which is 12 here.
    ''' </summary>
    Private Enum enmCol_G As Integer
        DataNo
        JyuNo
        HinNm
        JyuYmd
        TokskRm
        TanRm
        JyuKin
        SirKin
        PrdKin
        GenkaKin
        Arari
        ArariRitu
        ListEnd
    End Enum
    Private Enum enmSht As Integer
        Gokei
        Meisai
    End Enum
    ''' <summary>
    ''' Column indices for the first detail row layout. ListEnd equals 15, the count of the members
    ''' before it.
    ''' </summary>
    Private Enum enmCol_M1 As Integer
        DataNoJyu
        DenBnrCd_1
        DataNoSirNsk_1
        GoukeiFl
        JyuNo
        TokskRm
        Blank_1
        JyuYmd
        TanRm
        Blank_2
        Blank_3
        Blank_4
        Blank_5
        Blank_6
        Blank_7
        ListEnd
    End Enum
    ''' <summary>
    ''' Column indices for the second detail row layout. ListEnd equals 17, the count of the members
    ''' before it.
    ''' </summary>
    Private Enum enmCol_M2 As Integer
        DataNoJyu
        DenBnrCd_2
        DataNoSirNsk_2
        GoukeiFl
        Blank1

        JyuHinNm
        JyuSur
        JyuTnk
        JyuKin
        SirYmd
        SirskRm
        SirHinNm
        DenBnr
        HinSyuRm
        SirSur
        SirTnk
        SirKin
        ListEnd
    End Enum
    Private Function PrintKeisen(ByVal PI_firstPrnRow As Integer _
                                , ByVal PI_ForExcel As Boolean _
                                ) As Integer
        ' Returns 0 when all borders are drawn and -255 when an exception is caught, because the
        ' initial value is then never replaced.
        Dim strMSG As String = ""
        Const conCol_Base As Integer = 1
        Const conLineColor As AdvanceSoftware.VBReport.xlColor = CType(&H70000008, AdvanceSoftware.VBReport.xlColor)

        Dim intStartCol As Integer
        Dim intStartRow As Integer
        Dim intEndCol As Integer
        Dim intEndRow As Integer

        PrintKeisen = -255

        Try
            'Cellオブジェクト
            With XlsxReport1
                Dim objLGh As AdvanceSoftware.VBReport.BorderStyle = CType(&H1000000, AdvanceSoftware.VBReport.BorderStyle)
                Dim objLGv As AdvanceSoftware.VBReport.BorderStyle = CType(&H2000000, AdvanceSoftware.VBReport.BorderStyle)

                ' Summary reports rule only the last written row. For example, start row 5 with 3
                ' rows written gives row 7 alone.
                If m_Joken.Tyohyo = TyohyoSyu.JyuNoGokei _
                    Or m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Then
                    '全データ部
                    intStartCol = conCol_Base
                    intStartRow = m_Design_StartRow + m_xlsOutRowCount - 1
                    intEndCol = intStartCol + m_Design_Cols - 1
                    intEndRow = intStartRow
                Else
                    '全データ部
                    intStartCol = conCol_Base
                    ' Detail reports rule from the page's first printed row to the last written
                    ' row. For example, start row 5, first row 2 and 6 rows written give rows 6 to
                    ' 10.
                    intStartRow = m_Design_StartRow + PI_firstPrnRow - 1
                    intEndCol = intStartCol + m_Design_Cols - 1
                    intEndRow = m_Design_StartRow + (m_xlsOutRowCount - 1)
                End If

                .Pos(intStartCol, intStartRow _
                    , intEndCol, intEndRow _
                    ).Attr.LineRight(objLGh, conLineColor)

                ' Non-Excel output and summary reports always get both a top and a bottom line on
                ' the block.
                If PI_ForExcel = False Or m_Joken.Tyohyo = TyohyoSyu.JyuNoGokei _
                   Or m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Then
                    '出力タイトルの上の線
                    .Pos(intStartCol, intStartRow _
                        , intEndCol, intStartRow _
                        ).Attr.LineTop(objLGh, conLineColor)

                    .Pos(intStartCol, intEndRow _
                        , intEndCol, intEndRow _
                        ).Attr.LineBottom(objLGh, conLineColor)
                Else
                    ' For Excel detail output, a first row of 0 (just after a page break) gets no
                    ' top line.
                    If PI_firstPrnRow <> 0 Then
                        '出力タイトルの上の線
                        .Pos(intStartCol, intStartRow _
                            , intEndCol, intStartRow _
                            ).Attr.LineTop(objLGh, conLineColor)
                    End If
                    ' The bottom line is skipped when the block ends two rows before the page
                    ' limit. For example, a limit of 45 with an end row of 43 draws no bottom
                    ' line.
                    If m_Design_PageRow - 1 <> intEndRow + 1 Then
                        '出力タイトルの下の線
                        .Pos(intStartCol, intEndRow _
                            , intEndCol, intEndRow _
                            ).Attr.LineBottom(objLGh, conLineColor)
                    End If
                End If

                ' Left and right outer edges are drawn separately, one column wide, over the full
                ' block height.
                .Pos(intStartCol, intStartRow _
                        , intStartCol, intEndRow _
                    ).Attr.LineLeft(objLGh, conLineColor)

                .Pos(intEndCol, intStartRow _
                        , intEndCol, intEndRow _
                    ).Attr.LineRight(objLGh, conLineColor)

                If m_Joken.Tyohyo = TyohyoSyu.JyuNoMeisai _
                        Or m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai Then
                    ' The loop steps through row offsets -1 to m_xlsOutRowCount - 2 relative to
                    ' the named cell; 3 rows give offsets -1, 0 and 1, and 0 rows give none.
                    For intI As Integer = -1 To m_xlsOutRowCount - 2
                        '発注番号
                        .Cell("**伝票No", 0, intI).Attr.LineLeft(objLGv _
                                                        , conLineColor)
                    Next
                End If

            End With

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     sf.GetMethod().Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error

        ' Report errors are handed to the shared Com02_JudgeVBReportError routine together with
        ' the report object.
        Com02_JudgeVBReportError(XlsxReport1, e)

    End Sub
    Private Sub txtJyuYmdFr_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtJyuYmdFr.Validated
        With Me
            Dim tpFr As Ctl_GcColorDate
            Dim tpTo As Ctl_GcColorDate

            tpFr = .txtJyuYmdFr
            tpTo = .txtJyuYmdTo

            ' The trimmed texts are compared as strings, not as dates; if To sorts below From, To
            ' is set to From.
            If Trim(tpTo.Text) < Trim(tpFr.Text) Then
                tpTo.Text = tpFr.Text
            End If
        End With
    End Sub


    Private Sub txtJyuNo_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtJyuNoFr.DropDownOpening _
                                                                , txtJyuNoTo.DropDownOpening

        ' The built-in drop-down is cancelled and the same lookup as the F4 key is opened instead.
        e.Cancel = True
        txtJyuNo_KeyDown(sender, New KeyEventArgs(Keys.F4))

    End Sub
    Private Sub txtJyuNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtJyuNoFr.KeyDown _
                                                            , txtJyuNoTo.KeyDown

        ' Space or F4 opens the order lookup; other keys pass through, and read-only fields never
        ' open it.
        Dim strMSG As String = ""

        Try
            Dim BtnTxt As Ctl_GcColorText = DirectCast(sender, Ctl_GcColorText)
            If BtnTxt.ReadOnly = True Then
                Exit Sub
            End If

            Dim lst As New List(Of FK03Jyu.gtypFK03Jyu)

            Select Case e.KeyCode
                Case Keys.Space, Keys.F4

                    ' Marking the key as handled stops Space from also being typed into the field.
                    e.Handled = True

                    FK03Jyu.EndSansyo()
                    If FK03Jyu.ShowSansyo(Me, lst _
                            , FK03Jyu.genmFK03InitialCond_SyukkaFl.Any _
                            , False _
                            , False _
                            , FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse _
                            ) = 0 Then
                        ' Only the first selected order number is taken, and only when ShowSansyo
                        ' returns 0.
                        BtnTxt.Text = lst(0).JYU_NO
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     sf.GetMethod().Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    Private Sub txtJyuNoFr_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtJyuNoFr.Validated
        With Me
            .txtJyuNoFr.Text = Trim(.txtJyuNoFr.Text)
            ' The composite format "{0, 9}" right-aligns the value to width 9, so "123" gets six
            ' leading spaces. Padding both range fields this way makes string comparison order
            ' numbers of up to nine characters by numeric value.
            .txtJyuNoFr.Text = String.Format("{0, " & 9 & "}", .txtJyuNoFr.Text)

            ' To is raised to From here; the To field pads itself in its own Validated handler.
            If .txtJyuNoTo.Text < .txtJyuNoFr.Text Then
                .txtJyuNoTo.Text = .txtJyuNoFr.Text
            End If

        End With
    End Sub

    Private Sub txtJyuNoTo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtJyuNoTo.Validated
        With Me
            .txtJyuNoTo.Text = Trim(.txtJyuNoTo.Text)
            ' Only pads the To field; it never changes the From field.
            .txtJyuNoTo.Text = String.Format("{0, " & 9 & "}", .txtJyuNoTo.Text)

        End With
    End Sub

    Private Function ReadIni() As Integer

        Dim strMSG As String = ""

        ' The result stays -255 only if an exception is caught before the assignment of 0.
        ReadIni = -255

        Try

            ReadIni = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     sf.GetMethod().Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    Private Function WriteIni() As Integer

        Dim strMSG As String = ""

        ' As with ReadIni, 0 means success and -255 means an exception was caught.
        WriteIni = -255

        Try

            WriteIni = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     sf.GetMethod().Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Four Decimal amount totals; Initialize sets all four to zero.
    ''' </summary>
    Public Structure KeiStruct
        Public JyuKin As Decimal
        Public SirKin As Decimal
        Public SyuPrdKin As Decimal
        Public GenkaKin As Decimal
        Public Sub Initialize()
            JyuKin = 0
            SirKin = 0
            SyuPrdKin = 0
            GenkaKin = 0
        End Sub
    End Structure
    Private Sub radJyuNoGokei_CheckedChanged(sender As Object, e As EventArgs) Handles radJyuNoMeisai.CheckedChanged _
                                            , radJyuNoGokei.CheckedChanged _
                                            , radJyuLineNoMeisai.CheckedChanged _
                                            , radJyuLineNoGokei.CheckedChanged

        ' Item-code entry is enabled only for the two line-number report types. Otherwise the code
        ' and its name label are cleared and the field is skipped when tabbing.
        If radJyuLineNoGokei.Checked = True Or radJyuLineNoMeisai.Checked = True Then
            Me.txtHinCd.ReadOnly = False
            Me.txtHinCd.TabStop = True
        Else
            Me.txtHinCd.ReadOnly = True
            Me.txtHinCd.TabStop = False
            Me.txtHinCd.Text = ""
            Me.lblHinRm.Text = ""
        End If
    End Sub

    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' Walks each given container's direct children. A Ctl_GcColorText gets AllowDrop on its
        ' drop-down when it has a side button whose first button's Visible value is not 0. Panels
        ' and GroupBoxes that have children are searched recursively, and all other controls are
        ' ignored.
        For ix As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(ix).Controls
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        If DirectCast(ctl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If DirectCast(ctl, Ctl_GcColorText).SideButtons(0).Visible <> CType(0, GrapeCity.Win.Editors.ButtonVisibility) Then
                                DirectCast(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        If ctl.HasChildren Then
                            InitChildCtrlAllowDrop(ctl)
                        End If
                End Select
            Next
        Next
    End Sub
End Class
