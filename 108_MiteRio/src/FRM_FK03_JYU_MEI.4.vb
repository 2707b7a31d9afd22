' Sets up and drives an order-detail search form: Spread cell styles, input limits, keyboard
' shortcuts, saved column widths, the collapsible second condition group, condition checks and the
' start of a search. SearchData ties these together by validating through ErrCheck_Joken, building
' the base SQL and then the header and body SQL from it into m_sBaseSql, m_sHdSql and m_sBdSql,
' and handing the fetch to bgwKnsk with a fresh m_ds. Column widths round-trip through the
' program's ini file, where RestoreColWidth and SaveColWidth use the same "ColWidth_" plus
' enum-name keys. ShrinkJoken2Panel computes the expanded height that DispJoken2 later applies.
' The functions return C_NORMAL on success and -255 otherwise, with the text in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread   'スプレッドコントロールを使用

Partial Public Class FRM_FK03_JYU_MEI
    Inherits System.Windows.Forms.Form

#Region "プロパティ定義"
    ''' <summary>
    ''' Registers every named cell style the sheet uses on spd1, stopping at the first helper that
    ''' does not return C_NORMAL and passing that helper's own message back through PO_ErrMsg.
    ''' </summary>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'Named Styleの定義
            iRtn = SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False,
                                                  FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                                  FarPoint.Win.Spread.CellVerticalAlignment.Center)
            ' Jumping to Finish leaves the Try, so Finally still runs and the failing helper's
            ' return code becomes the function result.
            If iRtn <> C_NORMAL Then GoTo Finish

            iRtn = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True,
                                             FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                                             FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If iRtn <> C_NORMAL Then GoTo Finish

            iRtn = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True,
                                             FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                             FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If iRtn <> C_NORMAL Then GoTo Finish

            iRtn = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True,
                                             FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                             FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If iRtn <> C_NORMAL Then GoTo Finish

            iRtn = SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, CellType.DateTimeFormat.ShortDate, True,
                                                  FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                                  FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If iRtn <> C_NORMAL Then GoTo Finish

            ' Amounts use zero decimals and accept up to eleven integer digits either side of
            ' zero; the integer style below allows nine.
            iRtn = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True,
                                                  FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                  FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                  FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            If iRtn <> C_NORMAL Then GoTo Finish

            iRtn = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, True, True, True,
                                                  FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                  FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                  FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            If iRtn <> C_NORMAL Then GoTo Finish

            '※ STYLENAME:C_STYLENAME_INTEGR_HIDE_ZEROは整数をゼロ埋め表示無し、空白表示有りです。
            iRtn = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, False, True, True,
                                                  FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                  FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                  FarPoint.Win.Spread.CellType.LeadingZero.No)
            If iRtn <> C_NORMAL Then GoTo Finish

            ' Quantity, the JUR style and unit price take their displayed decimal places from
            ' global digit settings, so the sheet's rounding follows those settings rather than
            ' fixed values.
            iRtn = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True,
                                                  FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                  FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                  FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            If iRtn <> C_NORMAL Then GoTo Finish

            iRtn = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True,
                                                  FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                  FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                  FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            If iRtn <> C_NORMAL Then GoTo Finish

            iRtn = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True,
                                                  FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                  FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                  FarPoint.Win.Spread.CellType.LeadingZero.Yes)
            If iRtn <> C_NORMAL Then GoTo Finish

            ' The foreign-currency price and amount styles are created only when the locked
            ' currency is not JPY; for JPY those two style names are never registered here.
            If m_InitialCond.Lock_TukaCd <> "JPY" Then
                ' Must run before the two styles below, because they read their decimal digits
                ' from gusrFK02_Tuka, which this lookup fills for the locked currency.
                FK02_Search_Tuka(m_InitialCond.Lock_TukaCd, False, "")

                iRtn = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_TANKA, gusrFK02_Tuka.TANKA_KETA, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True,
                                                  FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                  FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                  FarPoint.Win.Spread.CellType.LeadingZero.Yes)
                If iRtn <> C_NORMAL Then GoTo Finish

                iRtn = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_KIN, gusrFK02_Tuka.KIN_KETA, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True,
                                                  FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                  FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                                  FarPoint.Win.Spread.CellType.LeadingZero.Yes)
                If iRtn <> C_NORMAL Then GoTo Finish
            End If

            ' Reached only when every registration above succeeded.
            iRtn = C_NORMAL

        Catch ex As Exception
            iRtn = -255
            ' Frame 0 of a new StackTrace is this method, so the message ends with the class and
            ' method name where the exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod().ReflectedType.ToString & vbNewLine &
                        st.GetMethod().Name
        Finally

        End Try

Finish:
        SpdMakeNamedStyle = iRtn

    End Function

    ''' <summary>
    ''' Applies input rules to the plain editor boxes: order-number boxes take the shared
    ''' slip-number format and IME mode and at most 9 characters, and each date box accepts only
    ''' 1901/01/01 to 2999/12/31.
    ''' </summary>
    Private Sub SetNrmCtlProperty()
        With txtJyuNo_Fr
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode

            ' Nine characters matches the PadLeft(9) used when ErrCheck_Joken compares the
            ' order-number range.
            .MaxLength = 9
        End With

        With txtJyuNo_To
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode

            .MaxLength = 9
        End With

        With txtJyuYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtJyuYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtNoukiYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtNoukiYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        Return

    End Sub
    ''' <summary>
    ''' Builds the form's shortcut table in two passes, with txtInpmanCd handled on its own first.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255
        Dim lstExcludeCSs As New List(Of String)

        Try
            PO_ErrMsg = ""

            '入力欄でEnter/上下矢印キーと同等の働きをさせるもの
            lstExcludeCSs.Clear()
            ' txtInpmanCd is put on the exclude list so the form-wide pass below does not set it
            ' up again over the control-specific registration made on the next line.
            lstExcludeCSs.Add(txtInpmanCd.Name)
            SetShortcuts_Control(txtInpmanCd, GcShortcut1, Nothing, False)
            SetShortcuts(Me, GcShortcut1, lstExcludeCSs.ToArray(), True)

            ' If an exception is caught, iRtn keeps its initial -255, so callers see failure with
            ' the exception text.
            iRtn = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod().ReflectedType.ToString & vbNewLine &
                        st.GetMethod().Name
        Finally

        End Try

Finish:
        SetShortcutsAll = iRtn

    End Function

    ''' <summary>
    ''' Header columns are applied straight to spd1_Main, while body widths are only stored in
    ''' m_nBdColumnWidth for later use.
    ''' </summary>
    Private Sub RestoreColWidth()
        'Iniファイルに保存された列幅を取出し・設定します。
        'Iniファイルに保存されていれば、それを採用し、保存されていなければデフォルトの幅を採用します。
        Dim strMsg As String = ""
        Dim sValue As String = ""

        Dim i As Integer

        Try
#Region "ヘッダー部"
            Dim objCol As FarPoint.Win.Spread.Column

            ' Header columns 0 to 10 are named through fldIdHd, so the key for column i is
            ' "ColWidth_" plus that enum member's name.
            For i = 0 To 10
                objCol = spd1_Main.Columns(i)

                ' Hidden header columns are skipped and keep whatever width they already have.
                If objCol.Visible Then
                    If Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(i, fldIdHd).ToString, sValue) = C_NORMAL Then
                        ' A saved width is taken only when it is numeric and at least 5; for
                        ' example "120" sets width 120, while "3" or "abc" leaves the current
                        ' width. CInt rounds a value such as "12.5" to an integer first.
                        If IsNumeric(sValue) AndAlso CInt(sValue) >= 5 Then
                            objCol.Width = CInt(sValue)
                        End If
                    End If
                End If

                objCol = Nothing
            Next
#End Region

#Region "明細部"
            ' Body columns 0 to 14 are keyed through fldIdBd in the same way; a usable saved value
            ' wins, otherwise the Select Case below supplies a default.
            For i = 0 To 14
                If Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(i, fldIdBd).ToString, sValue) = C_NORMAL Then
                    If IsNumeric(sValue) AndAlso CInt(sValue) >= 5 Then
                        m_nBdColumnWidth(i) = CInt(sValue)
                        ' Skipping to NEXTcol keeps the default widths from overwriting a value
                        ' just read from the ini file.
                        GoTo NEXTcol
                    End If
                End If

                ' Defaults in pixels: 40 for the line number, 200 for the first product name, 20
                ' for the price flag, 50 for DENKU_RM, 100 for the product code, and 40 or 80 for
                ' the rest.
                Select Case i
                    Case fldIdBd.LINE_NO
                        m_nBdColumnWidth(i) = 40.0F

                    Case fldIdBd.DENKU_RM
                        m_nBdColumnWidth(i) = 50.0F

                    Case fldIdBd.SYUKKA_RM
                        m_nBdColumnWidth(i) = 40.0F

                    Case fldIdBd.HIN_CD
                        m_nBdColumnWidth(i) = 100.0F

                    Case fldIdBd.HIN_NM1
                        m_nBdColumnWidth(i) = 200.0F

                    Case fldIdBd.SOUKO_RM
                        m_nBdColumnWidth(i) = 80.0F

                    Case fldIdBd.TANKA_FL
                        m_nBdColumnWidth(i) = 20.0F

                    Case fldIdBd.SUR
                        m_nBdColumnWidth(i) = 80.0F

                    Case fldIdBd.IRI_SUR
                        m_nBdColumnWidth(i) = 80.0F

                    Case fldIdBd.TANKA
                        m_nBdColumnWidth(i) = 80.0F

                    Case fldIdBd.KIN
                        m_nBdColumnWidth(i) = 80.0F

                    Case fldIdBd.GAI_TANKA
                        m_nBdColumnWidth(i) = 80.0F

                    Case fldIdBd.GAI_KIN
                        m_nBdColumnWidth(i) = 80.0F

                    Case fldIdBd.CASE_SUR
                        m_nBdColumnWidth(i) = 80.0F

                    Case fldIdBd.JUR
                        m_nBdColumnWidth(i) = 80.0F

                End Select
NEXTcol:
            Next

            ' Returning from inside Try still runs Finally; strMsg is empty here, so no message
            ' box appears.
            Return
#End Region

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine &
                     st.GetMethod().ReflectedType.ToString & vbNewLine &
                     st.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Writes back every width RestoreColWidth reads, using the same keys, so the two stay in step.
    ''' </summary>
    Private Sub SaveColWidth()
        Dim i As Int32

        'ヘッダー部
        For i = 0 To 10
            ' All eleven header columns are saved whether visible or not; RestoreColWidth applies
            ' a stored width only while the column is visible.
            Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(i, fldIdHd).ToString,
                         spd1_Main.Columns(i).Width)
        Next

        '明細部
        For i = 0 To 14
            ' Body widths are saved from m_nBdColumnWidth rather than from the sheet, so the array
            ' must hold the widths currently in use.
            Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(i, fldIdBd).ToString,
                         m_nBdColumnWidth(i))
        Next
    End Sub
    ''' <summary>
    ''' Enables the shipment-flag panel with a transparent background, or disables it and paints it
    ''' with lockedBackColor to show it cannot be changed.
    ''' </summary>
    Private Sub ChangeEnabled_SyukkaFl(ByVal PI_Enabled As Boolean)
        With pnlSyukkaFl
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = lockedBackColor
            End If
        End With

    End Sub

    ''' <summary>
    ''' Expands or collapses the second condition group by resizing grpJoken2 and hiding pnlJoken2.
    ''' m_IsDispJoken2 records the state, and SearchData reads it before moving focus into the
    ''' panel.
    ''' </summary>
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)
        If PI_IsDisp Then
            With pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            ' m_nGrpJoken2Height_Disp is the height ShrinkJoken2Panel computed, so that must run
            ' before the first expand for the height to fit the remaining panels.
            grpJoken2.Height = m_nGrpJoken2Height_Disp
            ' The button shows "－" while expanded and "＋" while collapsed; F8 appears in the
            ' caption as its key.
            btnSyousai.Text = "－(F8)"
            m_IsDispJoken2 = True
        Else
            With pnlJoken2
                .Enabled = False
                .Visible = False
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Hide
            btnSyousai.Text = "＋(F8)"
            m_IsDispJoken2 = False
        End If

    End Sub

    ''' <summary>
    ''' Resets every search condition to its start value: defaults from m_InitialCond where present,
    ''' empty text elsewhere, order date newest first as the sort.
    ''' </summary>
    Private Sub InitJoken()
        Dim strMsg As String = ""

        Try
            With txtTokskCd
                .Text = m_InitialCond.Default_TokskCd
                ' CdCheck is called after each code box's text is replaced, so the box
                ' re-evaluates the new code and not the old one.
                .CdCheck()
            End With

            txtTokskNm_Like.Text = ""

            txtJyuNo_Fr.Text = ""
            txtJyuNo_To.Text = ""

            ' Bits are tested in order Any, then All, then the Mi fallback. A default holding both
            ' the Any and All bits selects Any, and one holding neither selects Mi.
            If (m_InitialCond.Default_SyukkaFl And genmFK03JyuMei_SyukkaFlBit.Any) = genmFK03JyuMei_SyukkaFlBit.Any Then
                radSyukkaFl_Any.Checked = True
            ElseIf (m_InitialCond.Default_SyukkaFl And genmFK03JyuMei_SyukkaFlBit.All) = genmFK03JyuMei_SyukkaFlBit.All Then
                radSyukkaFl_All.Checked = True
            Else
                radSyukkaFl_Mi.Checked = True
            End If

            ' The order-date range starts from the precomputed defaults m_sSearchYmd_1_Def and
            ' m_sSearchYmd_2_Def, not from blank.
            txtJyuYmd_Fr.Text = m_sSearchYmd_1_Def
            txtJyuYmd_To.Text = m_sSearchYmd_2_Def

            chkKanseiOnly.Checked = (m_InitialCond.Default_KanseiOnly And genmFK03JyuMei_KanseiOnlyBit.CheckOn) = genmFK03JyuMei_KanseiOnlyBit.CheckOn

            txtNoukiYmd_Fr.Text = ""
            txtNoukiYmd_To.Text = ""

            With txtNounyuCd
                .Text = ""
                .CdCheck()
            End With

            ' In login-site mode the site combo is set to the entry matching gstrInpJigyou; in any
            ' other mode the first entry is selected.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                FK04_GetComboSelectIndex(cboJigyou, gstrInpJigyou, True, 0, 0)
            Else
                cboJigyou.SelectedIndex = 0
            End If

            With txtBukaCd
                .Text = ""
                .CdCheck()
            End With

            With txtTanCd
                .Text = ""
                .CdCheck()
            End With

            txtTekiNm_Like.Text = ""
            txtTokskTno.Text = ""

            With txtHinCd
                .Text = ""
                .CdCheck()
            End With
            txtKenmei_Like.Text = ""
            txtHinNm_Like.Text = ""
            txtBikou_Like.Text = ""

            radCheckMk_Any.Checked = True

            With txtInpmanCd
                .Text = ""
                .CdCheck()
            End With

            radSortField_DenYmd.Checked = True
            radSortOrder_Desc.Checked = True

            Return

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine &
                     st.GetMethod().ReflectedType.ToString & vbNewLine &
                     st.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            iRtn = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod().ReflectedType.ToString & vbNewLine &
                        st.GetMethod().Name
        Finally

        End Try

Finish:
        Return iRtn

    End Function

    ''' <summary>
    ''' Fits the second condition group to what is visible: each inner Panel whose child controls
    ''' are all hidden is disabled and shrunk to height 0. The lowest bottom edge among the panels
    ''' plus 24 becomes the expanded group height.
    ''' </summary>
    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255
        Dim objCtl As New Control
        Dim objCtl2 As New Control
        Dim bVisible_Pnl As Boolean

        Dim nWork As Integer = 0

        Try
            PO_ErrMsg = ""

            'パネル内のコントロールがすべて不可視の場合、パネルごと非表示にする。
            For Each objCtl In pnlJoken2.Controls
                ' Comparing the type name to "Panel" matches only controls whose runtime type is
                ' named exactly Panel, so other container types are neither shrunk nor measured.
                If objCtl.GetType().Name = "Panel" Then
                    bVisible_Pnl = False
                    For Each objCtl2 In objCtl.Controls
                        If objCtl2.Visible Then
                            bVisible_Pnl = True
                            Exit For
                        End If
                    Next

                    ' A panel with no child controls also counts as having none visible and is
                    ' shrunk.
                    If bVisible_Pnl = False Then
                        objCtl.Enabled = False
                        objCtl.Height = 0
                    End If
                End If
            Next

            '各パネルの縦位置の下端の最大値をとる。
            For Each objCtl In pnlJoken2.Controls
                If objCtl.GetType().Name = "Panel" Then
                    With objCtl
                        If .Top + .Height > nWork Then
                            nWork = .Top + .Height
                        End If
                    End With
                End If
            Next

            ' Example: panels at Top 0 height 30, Top 30 height 0 and Top 60 height 30 give a
            ' lowest bottom edge of 90, so the expanded height is 114.
            m_nGrpJoken2Height_Disp = nWork + 24

            iRtn = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod().ReflectedType.ToString & vbNewLine &
                        st.GetMethod().Name
        Finally

        End Try

Finish:
        Return iRtn

    End Function

    ''' <summary>
    ''' Validates the search conditions. On failure it returns -255 with the message in PO_ErrMsg
    ''' and the control to focus in PO_FocusCtl; on success it returns C_NORMAL with both cleared.
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control,
                                    ByRef PO_ErrMsg As String
                                    ) As Integer
        Dim iRtn As Integer = -255

        Try
            'サーチ条件入力部のエラーチェック
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '左右トリム
            With txtTokskCd
                .Text = .Text.Trim
            End With

            With txtTokskNm_Like
                .Text = .Text.Trim
            End With

            With txtJyuNo_Fr
                .Text = .Text.Trim
            End With

            With txtJyuNo_To
                .Text = .Text.Trim
            End With

            With txtNounyuCd
                .Text = .Text.Trim
            End With

            With txtBukaCd
                .Text = .Text.Trim
            End With

            With txtTanCd
                .Text = .Text.Trim
            End With

            With txtTekiNm_Like
                .Text = .Text.Trim
            End With

            With txtTokskTno
                .Text = .Text.Trim
            End With

            With txtHinCd
                .Text = .Text.Trim
            End With

            With txtKenmei_Like
                .Text = .Text.Trim
            End With

            With txtHinNm_Like
                .Text = .Text.Trim
            End With

            With txtBikou_Like
                .Text = .Text.Trim
            End With

            With txtInpmanCd
                .Text = .Text.Trim
            End With

            ' Each range is checked only when both ends are filled; an empty end means no limit
            ' and never fails.
            If Not txtJyuNo_Fr.Text = "" Then
                If Not txtJyuNo_To.Text = "" Then
                    ' Padding both ends to 9 characters compares numbers by length first: "12"
                    ' against "100" becomes "       12" against "      100", which passes because
                    ' a space sorts before "1". Unpadded, "12" would sort after "100".
                    If Not txtJyuNo_Fr.Text.PadLeft(9) <= txtJyuNo_To.Text.PadLeft(9) Then   '右詰めして比較
                        PO_ErrMsg = "受注Noの範囲指定が不正です。"
                        PO_FocusCtl = txtJyuNo_To
                        ' Exit Try skips the remaining checks, so only the first bad range is
                        ' reported, and iRtn stays -255.
                        Exit Try
                    End If
                End If
            End If

            If Not Trim(txtJyuYmd_Fr.Text) = "" Then
                If Not Trim(txtJyuYmd_To.Text) = "" Then
                    ' The dates are compared as text, which orders them correctly when both boxes
                    ' hold the same fixed-width year/month/day form, such as "2024/01/05" against
                    ' "2024/01/20".
                    If Not txtJyuYmd_Fr.Text <= txtJyuYmd_To.Text Then
                        PO_ErrMsg = "受注日の範囲指定が不正です。"
                        PO_FocusCtl = txtJyuYmd_To
                        Exit Try
                    End If
                End If
            End If

            If Not Trim(txtNoukiYmd_Fr.Text) = "" Then
                If Not Trim(txtNoukiYmd_To.Text) = "" Then
                    If Not txtNoukiYmd_Fr.Text <= txtNoukiYmd_To.Text Then
                        PO_ErrMsg = "納期の範囲指定が不正です。"
                        ' Focus goes to the end of the range in every range error, so the user
                        ' corrects the upper bound.
                        PO_FocusCtl = txtNoukiYmd_To
                        Exit Try
                    End If
                End If
            End If

            iRtn = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod().ReflectedType.ToString & vbNewLine &
                        st.GetMethod().Name
        Finally

        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' Starts a search. With PI_RefreshOnly True, validation and SQL building are skipped and the
    ''' SQL strings from the previous search are run again, which re-reads data under the last
    ''' conditions.
    ''' </summary>
    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)
        Dim strMsg As String = ""
        Dim objMyCtl As Control = Nothing
        Dim objSpd As SheetView
        Dim IsBgWkActive As Boolean = False

        Try
            ' The whole form stays disabled from here on. On the failure path Finally re-enables
            ' it; once the worker has started it remains disabled.
            Me.Enabled = False

            ' The mode is kept in a field as well as the parameter, so code outside this method
            ' can tell a refresh from a full search.
            m_RefreshOnly_On_Knsk = PI_RefreshOnly

            objSpd = spd1_Main
            ' The grid is emptied before anything else, so stale rows never stay visible while a
            ' search runs or after it fails.
            objSpd.DataSource = Nothing
            objSpd.RowCount = 0

            If Not m_RefreshOnly_On_Knsk Then
                '***********************************************
                '* エラーチェック
                '***********************************************
                If ErrCheck_Joken(objMyCtl, strMsg) <> C_NORMAL Then Exit Try

                '***********************************************
                '* 検索用SQL作成
                '***********************************************
                If MakeSqlRead(m_sBaseSql, strMsg) <> C_NORMAL Then Exit Try

                ' The header and body SQL are both built from m_sBaseSql, so the base SQL must be
                ' built first, and a failure in any step stops the search.
                If MakeSqlRead_Hd(m_sBaseSql, m_sHdSql, strMsg) <> C_NORMAL Then Exit Try

                If MakeSqlRead_Bd(m_sBaseSql, m_sBdSql, strMsg) <> C_NORMAL Then Exit Try
            End If


            '***********************************************
            '* データ検索②　データ取得処理
            '***********************************************
            If m_ds IsNot Nothing Then
                ' The previous DataSet is disposed and replaced, so the background run always
                ' starts with an empty m_ds.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet()

            bgwKnsk.RunWorkerAsync()
            ' Set only after RunWorkerAsync returns without throwing; if starting the worker
            ' fails, the Finally block below still does the cleanup.
            IsBgWkActive = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine &
                     st.GetMethod().ReflectedType.ToString & vbNewLine &
                     st.GetMethod().Name

        Finally
            'エラー等が発生したらSpreadのデータをクリアしておきます。
            If Not IsBgWkActive Then
                Try
                    With spd1_Main
                        .DataSource = Nothing
                        .RowCount = 0
                    End With
                    m_ds = Nothing
                    ' Clearing the stored SQL and disabling btnSelect leaves no query or selection
                    ' from the failed attempt for a later refresh or selection to use.
                    m_sBaseSql = ""
                    m_sHdSql = ""
                    m_sBdSql = ""
                    btnSelect.Enabled = False

                Catch
                End Try
                Me.Enabled = True   '※非同期処理が実行中の時は、処理完了時にもとに戻します。

                'フォーカス設定
                Try
                    If objMyCtl IsNot Nothing Then
                        '折り畳みパネルの中
                        If objMyCtl.Parent.Name.Substring(0, 9) = "pnlJoken2" Then
                            If Not m_IsDispJoken2 Then
                                DispJoken2(True)
                            End If
                        End If

                        ' Focus is given only to an enabled control, because Focus does nothing
                        ' for a disabled one.
                        If objMyCtl.Enabled Then objMyCtl.Focus()
                    End If
                    objMyCtl = Nothing
                Catch
                End Try

                ' The message box comes after the focus move, so the focused field is the one
                ' named in the error when the dialog closes.
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try

    End Sub
#End Region

End Class
