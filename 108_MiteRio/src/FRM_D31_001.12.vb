' Moves values between the cells of the detail grid spd1_Main and the single floating editor
' m_curEditor, which sits over the current cell of this purchase-entry form. EditorUpdateFromCell
' loads the editor from the cell at m_curRow/m_curCol. ResizeEditor fits the editor inside that
' cell. HideEditor writes the value back through CellUpdateFromEditor, then hides the editor and
' clears m_curEditor. Each grid record spans m_SpdInfo.DanSuu spread rows, and a field's row is
' the record's first row plus m_SpdInfo.Fld(n).Dan, in column Fld(n).Retu. Every method except
' ResizeEditor catches its own errors and shows them in a message box titled C_GAMEN_NAME instead
' of rethrowing them.
Option Explicit On

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    '=========================================================
    'プログラム　：仕入入力
    'SubSystem　：FK
    'プログラム名：FRM_D31_001.vb
    '
    '作成日　　　：2015/12/21
    '
    'Update  　　：2016/03/10　SO_I_140 部品表展開明細（BO）の経理システム対応に伴う修正
    'Update  　　：2016/04/06　SO_I_088 明細[品名称]項目の桁数対応
    'Update  　　：2016/05/13　SO_I_183 商品コード桁数変更
    'Update  　　：2016/06/01　消込システム対応
    '=========================================================

    '編集コントロール設定

    '=========================================================
    '処理      SpdセルからEditorに移送
    '
    '戻り値    なし
    '=========================================================
    Private Sub EditorUpdateFromCell()
        ' Copies the current cell's value into m_curEditor for editing. For numeric editors it
        ' also picks a ValueSign from the record's denku entry. Each branch that loads a value
        ' resets Modified to False, so CellUpdateFromEditor later writes back only what the user
        ' changes.
        Dim WW_ERR_MES As String = ""
        Dim Wintkbn As Integer
        Dim Wrow As Integer
        Dim Wcol As Integer
        Dim WDenku_Cd As String
        Dim WDenkuIdx As Integer
        Dim WKazei_Cd As String
        Dim WKazeiIdx As Integer
        Dim WSpdName As String
        Dim WInputInt As Decimal
        Dim WValueSign As GrapeCity.Win.Editors.ValueSignControl
        ' Stays 0 unless a case below assigns it. Field 13 with a negative value, a sign flag
        ' other than -1, or a field not listed all leave it at 0.
        WValueSign = 0

        Try

            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Wintkbn receives the field index of the current cell and Wrow the first spread row
            ' of its record; the sign and combo choices below switch on Wintkbn.
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, Wintkbn, Wrow)

            ' The record's denku code is in field 38. Its index into m_DenkuSir supplies the
            ' SUR_FUGO, TANKA_FUGO and KNG_FUGO flags used below, and the combo position for field
            ' 3.
            WDenku_Cd = SpdComm.GetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)

            WDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, WDenku_Cd)

            WSpdName = TypeName(m_curEditor)
            Select Case WSpdName
                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case "Ctl_GcColorNum"
                    With CType(m_curEditor, Ctl_GcColorNum)
                        WInputInt = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)

                        ' When DEN_NO is 999999999 no sign rule runs, and the editor gets
                        ' ValueSign 0.
                        If Not m_SirNew.DEN_NO = 999999999 Then

                            Select Case Wintkbn
                                ' Field 13: a value of zero or more forces Positive, while a value
                                ' that is already negative keeps the 0 setting.
                                Case 13
                                    If WInputInt < 0 Then
                                        Exit Select
                                    End If
                                    WValueSign = GrapeCity.Win.Editors.ValueSignControl.Positive

                                ' Fields 14 to 16 follow SUR_FUGO. When it is -1, a value of zero
                                ' or less opens as Negative and a positive value as None; any
                                ' other flag leaves 0.
                                Case 14, 15, 16
                                    If m_DenkuSir(WDenkuIdx).SUR_FUGO = -1 Then
                                        If WInputInt <= 0 Then
                                            WValueSign = GrapeCity.Win.Editors.ValueSignControl.Negative
                                        Else
                                            WValueSign = GrapeCity.Win.Editors.ValueSignControl.None
                                        End If
                                    End If

                                ' Fields 19 and 22 apply the same rule, but use TANKA_FUGO.
                                Case 19, 22
                                    If m_DenkuSir(WDenkuIdx).TANKA_FUGO = -1 Then
                                        If WInputInt <= 0 Then
                                            WValueSign = GrapeCity.Win.Editors.ValueSignControl.Negative
                                        Else
                                            WValueSign = GrapeCity.Win.Editors.ValueSignControl.None
                                        End If
                                    End If

                                ' Fields 20 and 23 use the product of SUR_FUGO and TANKA_FUGO, and
                                ' fall back to KNG_FUGO when that product is 0. For example,
                                ' SUR_FUGO -1 and TANKA_FUGO 1 give -1, so a value of 0 opens as
                                ' Negative; SUR_FUGO 0 gives 0, so KNG_FUGO decides.
                                Case 20, 23
                                    Dim w整合金額符号 As Integer
                                    w整合金額符号 = m_DenkuSir(WDenkuIdx).SUR_FUGO * m_DenkuSir(WDenkuIdx).TANKA_FUGO
                                    If w整合金額符号 = 0 Then
                                        w整合金額符号 = m_DenkuSir(WDenkuIdx).KNG_FUGO
                                    End If

                                    If w整合金額符号 = -1 Then
                                        If WInputInt <= 0 Then
                                            WValueSign = GrapeCity.Win.Editors.ValueSignControl.Negative
                                        Else
                                            WValueSign = GrapeCity.Win.Editors.ValueSignControl.None
                                        End If
                                    End If

                            End Select

                        End If

                        .ValueSign = WValueSign
                        .Value = WInputInt
                        .Modified = False
                    End With

                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        .Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case "Ctl_GcColorCombo"
                    With CType(m_curEditor, Ctl_GcColorCombo)
                        Select Case Wintkbn
                            ' Field 3 sets the combo to the denku index itself, so the combo's
                            ' items must be in the same order as m_DenkuSir.
                            Case 3
                                WKazeiIdx = WDenkuIdx

                                CType(m_curEditor, Ctl_GcColorCombo).SelectedIndex = WKazeiIdx
                                CType(m_curEditor, Ctl_GcColorCombo).Modified = False

                            Case 18
                                '2016/04/06　SO_I_088 明細[品名称]項目の桁数対応
                                CType(m_curEditor, Ctl_GcColorCombo).Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                CType(m_curEditor, Ctl_GcColorCombo).Modified = False

                            Case 29
                                ' Field 29 reads the kazei code stored in field 40 and selects its
                                ' index in m_KazeiSir. This mirrors CellUpdateFromEditor, which
                                ' writes the code to field 40 and the name to field 29.
                                WKazei_Cd = SpdComm.GetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(40).Dan, m_SpdInfo.Fld(40).Retu)
                                WKazeiIdx = FK07.FK07_GetKazeiIdx(m_KazeiSir, WKazei_Cd)
                                CType(m_curEditor, Ctl_GcColorCombo).SelectedIndex = WKazeiIdx
                                CType(m_curEditor, Ctl_GcColorCombo).Modified = False

                            Case 24
                                CType(m_curEditor, Ctl_GcColorCombo).Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                CType(m_curEditor, Ctl_GcColorCombo).Modified = False

                        End Select

                    End With
            End Select

            ' The four input buffers are reset each time an editor is loaded, so values from an
            ' earlier cell do not carry into CellUpdateFromEditor. There, case 4 treats a code
            ' equal to m_MeisaiInput_Hin.HIN_CD as unchanged, and case 7 searches only while
            ' SOUKO_CD is blank.
            m_MeisaiInput_HLineNo.Initialize()
            m_MeisaiInput_JLineNo.Initialize()
            m_MeisaiInput_Hin.Initialize()
            m_MeisaiInput_Souko.Initialize()

            Exit Sub
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' EditorUpdateFromCell.
            Dim sm As New StackTrace
            Dim sf As StackFrame = sm.GetFrame(0)
            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Sub
        Finally
            ' Runs on every exit path, including the early Exit Sub calls, but shows a box only
            ' when a message was set.
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '=========================================================
    'サイズ設定
    '
    '=========================================================
    Private Sub ResizeEditor()
        ' Fits m_curEditor inside the current cell's rectangle with a 2-pixel margin on each side.
        ' A cell at Left 100, Top 40, sized 80 by 20, gives an editor at 102, 42 sized 76 by 16.
        ' Does nothing when no editor is active, and has no error handling of its own.
        Dim WW_GcSpreadCellArea As New Rectangle

        If Not m_curEditor Is Nothing Then

            WW_GcSpreadCellArea = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)

            With m_curEditor
                .Width = WW_GcSpreadCellArea.Width - 4
                .Height = WW_GcSpreadCellArea.Height - 4
                .Left = WW_GcSpreadCellArea.Left + 2
                .Top = WW_GcSpreadCellArea.Top + 2

            End With

        End If
    End Sub
    '=========================================================
    'EDITORを隠す
    '
    '戻り値    なし
    '=========================================================
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' Closes the active editor. Its value is written to the cell first, then it is hidden,
        ' focus optionally returns to spd1, and m_curEditor is cleared. Passing PI_SpdFocus False
        ' leaves focus for the caller to place.
        Dim WW_ERR_MES As String = ""

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Must run before m_curEditor is set to Nothing, because CellUpdateFromEditor exits at
            ' once when there is no editor. Its errors are shown inside it and not rethrown, so
            ' hiding still goes ahead.
            CellUpdateFromEditor()
            m_curEditor.Hide()

            If PI_SpdFocus = True Then
                spd1.Focus()
            End If

            ' With the reference cleared, EditorUpdateFromCell, ResizeEditor and
            ' CellUpdateFromEditor do nothing until a new editor is assigned.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim sm As New StackTrace
            Dim sf As StackFrame = sm.GetFrame(0)
            ' Frame 0 is HideEditor itself, so the message names this method.
            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '=========================================================
    '処理      EditorからSpdセルに移送
    '
    '戻り値    なし
    '=========================================================
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)
        ' Writes the editor's value back into the record and runs the follow-up processing tied to
        ' that field. The field comes from m_curEditor.Tag, a numeric index into m_SpdInfo.Fld,
        ' and nothing is written when Modified is False. WUpdateSpdF is passed to each
        ' SetCellValue call and tested afterwards; follow-up calls run only when it is True at
        ' that point.
        Dim WW_ERR_MES As String = ""
        Dim WTagNo As Integer = -1
        Dim Wrow As Integer
        Dim WUpdateSpdF As Boolean = False

        Dim WString As String = ""
        Dim WInteger As Decimal = 0
        Dim WValue As String = ""
        Dim WText As String = ""
        Dim WDenku_Cd As String
        Dim WDenkuIdx As Integer
        Dim WChgFl As Boolean = False

        Try

            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Setting btnF12 first means the next assignment always switches ActiveControl away
            ' from btnF12, even when the target is the editor that already had focus.
            Me.ActiveControl = btnF12

            '次のロケーションが設定されている場合、そのコントロールにフォーカスする
            If PI_NewFocusCtl Is Nothing = True Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            ' Rounds the current row down to the record's first row. With DanSuu 3 and m_curRow 7
            ' this gives 7 - 1 = 6, and field rows are then Wrow + Fld(n).Dan.
            Wrow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' A missing or non-numeric Tag leaves WTagNo at -1, and the edit is dropped with an
            ' error message.
            If IsNumeric(m_curEditor.Tag) Then
                WTagNo = m_curEditor.Tag
            End If

            If WTagNo = -1 Then
                WW_ERR_MES = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf &
                                "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Sub
            End If

            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        WChgFl = .Modified
                        WValue = .Text
                    End With

                Case "Ctl_GcColorNum"
                    With CType(m_curEditor, Ctl_GcColorNum)
                        WChgFl = .Modified
                        WInteger = .Value
                    End With

                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        WChgFl = .Modified
                        ' Without a date value, WValue stays empty and the cell is written blank.
                        If .Value.HasValue Then
                            WValue = Trim(.Text)
                        End If
                    End With

                Case "Ctl_GcColorCombo"
                    With CType(m_curEditor, Ctl_GcColorCombo)
                        WChgFl = .Modified
                        ' A drop-down list gives the selected item's Tag as the code in WString
                        ' and its Text as the display name in WText. An editable combo is read as
                        ' plain text into WValue.
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            Dim WIdx As Integer = .SelectedIndex
                            WString = .SelectedItem.Tag
                            WText = .SelectedItem.Text
                        Else
                            WValue = Trim(.Text)
                        End If
                    End With

            End Select

            ' An unchanged editor writes nothing, so simply leaving a cell triggers no
            ' recalculation.
            If Not WChgFl Then
                Exit Sub
            End If

            WDenku_Cd = SpdComm.GetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)

            WDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, WDenku_Cd)

            Select Case WTagNo
                Case 1
                    '２０１６/０３/１０ 部品展開明細BOの経理システム対応に伴う修正
                    '伝区、行№入力時に売上、仕入単価、金額が計算され部品在庫テーブルに品目情報が展開されるため、
                    '複数行入力時にDBに負荷がかかりすぎタイムアウトで止まる。
                    '上記負荷DB処理を削除するとともに、そのDB処理をグリッド上の計算で代替する。

                    WUpdateSpdF = True

                    ' Field 1 sets WUpdateSpdF itself, because its data comes from
                    ' m_MeisaiInput_HLineNo rather than from a setter. HMEI_SEQ 0 clears the
                    ' line's dependent fields; any other value fills them from the buffer.
                    With m_MeisaiInput_HLineNo

                        If .HMEI_SEQ = 0 Then
                            SpdInput_On_HLineNo_Clear(Wrow, True, True)
                        Else
                            SpdInput_On_HLineNo_Input(Wrow, m_MeisaiInput_HLineNo, True, True)
                        End If

                    End With

                    ' Lets the form handle pending window messages before the method goes on.
                    System.Windows.Forms.Application.DoEvents()

                Case 26  'JYU_NO,JMEI_SEQ,LINE_NO
                    ' Copies JDATA_NO, JYU_NO, JMEI_SEQ and LINE_NO from m_MeisaiInput_JLineNo,
                    ' not from the editor, into fields 36, 26, 37 and 27. The row is then marked
                    ' changed whatever the values are.
                    SpdComm.SetCellValue_Integer(spd1_Main, Wrow + m_SpdInfo.Fld(36).Dan, m_SpdInfo.Fld(36).Retu, m_MeisaiInput_JLineNo.JDATA_NO, False)   '2016/06/01　消込システム対応

                    SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(26).Dan, m_SpdInfo.Fld(26).Retu, m_MeisaiInput_JLineNo.JYU_NO, False)
                    SpdComm.SetCellValue_Integer(spd1_Main, Wrow + m_SpdInfo.Fld(37).Dan, m_SpdInfo.Fld(37).Retu, m_MeisaiInput_JLineNo.JMEI_SEQ, False)
                    SpdComm.SetCellValue_Integer(spd1_Main, Wrow + m_SpdInfo.Fld(27).Dan, m_SpdInfo.Fld(27).Retu, m_MeisaiInput_JLineNo.LINE_NO, False)

                    WUpdateSpdF = True

                Case 3  '_KAZEI
                    ' The chosen code goes to field 38, the same field EditorUpdateFromCell reads
                    ' for the denku lookup. The display name goes to field 3, and the line is
                    ' recalculated for the new denku.
                    SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu, WString, WUpdateSpdF)

                    If WUpdateSpdF Then
                        SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, WText, False)
                        SpdInput_On_Denku(Wrow, True)
                    End If

                Case 4  'HIN_CD

                    ' Blank clears the product buffer, and a code equal to the buffered HIN_CD
                    ' keeps it. A non-zero return from FK02_Search_Hin blanks both the editor and
                    ' WValue, so the cell is cleared. A zero return copies FK02.gusrFK02_Hin into
                    ' the buffer. The cast below requires field 4 to be edited with a
                    ' Ctl_GcColorText.
                    If WValue = "" Then
                        m_MeisaiInput_Hin.Initialize()
                    ElseIf WValue = m_MeisaiInput_Hin.HIN_CD Then

                    ElseIf FK02.FK02_Search_Hin(WValue, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0) <> 0 Then
                        CType(m_curEditor, Ctl_GcColorText).Text = ""
                        CType(m_curEditor, Ctl_GcColorText).Modified = False

                        m_MeisaiInput_Hin.Initialize()
                        WValue = ""
                    Else
                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                    End If

                    SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, WValue, WUpdateSpdF)
                    If WUpdateSpdF Then

                        '「商品コード」にデータがない場合、削除系項目処理
                        If WValue = "" Then
                            SpdInput_On_HinCd_Clear(Wrow, True)
                        Else
                            SpdInput_On_HinCd_Input(Wrow, m_MeisaiInput_Hin, True)
                        End If

                        System.Windows.Forms.Application.DoEvents()
                    End If

                Case 7
                    ' The warehouse search runs only while the buffer holds no code, and it takes
                    ' its key from txtEditorStr_Cd rather than WValue. The buffer's SOUKO_CD is
                    ' what gets written to field 7.
                    If m_MeisaiInput_Souko.SOUKO_CD.Trim = "" Then
                        FK02.FK02_Search_Souko(txtEditorStr_Cd.Text.Trim, False, FK02.FK02Siyokbn.SiyoAll, "", -1)

                        With m_MeisaiInput_Souko
                            .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                            .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                            .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim  'T9用フィールド<2014/08/04>
                        End With
                    End If

                    SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, m_MeisaiInput_Souko.SOUKO_CD, WUpdateSpdF)

                    ' When the code changes, the buffer's name and field 39 code are written,
                    ' fields 9 and 10 and the date in field 11 are blanked, and the line's cell
                    ' states are applied again.
                    If WUpdateSpdF Then
                        SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, m_MeisaiInput_Souko.SOUKO_RM, False)
                        SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(39).Dan, m_SpdInfo.Fld(39).Retu, m_MeisaiInput_Souko.Souko_JIGYOU_CD, False) 'T9用フィールド<2014/08/04>
                        SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu, "", False)
                        SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, "", False)
                        SpdComm.SetCellValue_Date(spd1_Main, Wrow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu, "", False)

                        SpdSetCellState_OneLine(Wrow)
                    End If

                Case 9   'LotNO
                    ' The value is trimmed before it is stored; a change runs SpdInput_On_LotNo.
                    SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu, WValue.Trim, WUpdateSpdF)
                    If WUpdateSpdF Then
                        SpdInput_On_LotNo(Wrow)
                    End If

                Case 11  'HIZUKE
                    ' The date is written with no follow-up processing. WUpdateSpdF still decides
                    ' whether ChangeKosinBtnStateToCanUse runs at the end.
                    SpdComm.SetCellValue_Date(spd1_Main, Wrow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu, WValue, WUpdateSpdF)

                Case 12  'GENKA_TANKA_KBN
                    SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, WValue, WUpdateSpdF)
                    If WUpdateSpdF Then
                        SpdInput_On_GTankaFl(Wrow, True, True)
                    End If

                Case 13, 14  'CASE_SUR, IRI_SUR
                    ' The Tag value also serves as the field index, so one call covers both field
                    ' 13 and field 14.
                    SpdComm.SetCellValue_Decimal(spd1_Main, Wrow + m_SpdInfo.Fld(WTagNo).Dan, m_SpdInfo.Fld(WTagNo).Retu, WInteger, WUpdateSpdF)
                    If WUpdateSpdF Then
                        SpdInput_On_IriSur_CaseSur(Wrow, True, True)
                    End If

                Case 16  'JUR
                    SpdComm.SetCellValue_Decimal(spd1_Main, Wrow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, WInteger, WUpdateSpdF)
                    If WUpdateSpdF Then
                        SpdInput_On_Jur(Wrow, True)
                    End If

                Case 15  '_SUR
                    SpdComm.SetCellValue_Decimal(spd1_Main, Wrow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, WInteger, WUpdateSpdF)
                    If WUpdateSpdF Then
                        SpdInput_On_Sur(Wrow, True)
                    End If

                    '2016/04/06　SO_I_088 明細[品名称]項目の桁数対応
                Case 18  'HIN_NAME
                    ' The name is passed through Com06_StrCut with 4 and "L", then trimmed, before
                    ' it is stored.
                    WValue = Com06.Com06_StrCut(WValue, 4, "L", False).Trim
                    SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, WValue, WUpdateSpdF)

                Case 22  'TANKA
                    SpdComm.SetCellValue_Decimal(spd1_Main, Wrow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu, WInteger, WUpdateSpdF)
                    If WUpdateSpdF Then
                        SpdInput_On_Tanka(Wrow, True)
                    End If

                Case 23  'KIN
                    SpdComm.SetCellValue_Decimal(spd1_Main, Wrow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu, WInteger, WUpdateSpdF)
                    If WUpdateSpdF Then

                        ' For DEN_NO 999999999 the line is not recalculated; instead, field 23 of
                        ' every record is summed into lblGokeiKin. With DanSuu 2 and 6 spread
                        ' rows, rows 0, 2 and 4 are read. Wrow is reused as the loop counter and
                        ' is not read again afterwards.
                        If m_SirNew.DEN_NO = 999999999 Then
                            Dim w伝票金額 As Decimal = 0

                            With m_SpdInfo
                                For Wrow = 0 To spd1_Main.RowCount - 1 Step .DanSuu
                                    w伝票金額 += SpdComm.GetCellValue_Decimal(spd1_Main, Wrow + .Fld(23).Dan, .Fld(23).Retu)
                                Next
                            End With

                            SetNumericLabelText(Me.lblGokeiKin, w伝票金額)

                        Else
                            SpdInput_On_Kin(Wrow, True)

                        End If
                    End If

                Case 19  'GAITANKA
                    SpdComm.SetCellValue_Decimal(spd1_Main, Wrow + m_SpdInfo.Fld(19).Dan, m_SpdInfo.Fld(19).Retu, WInteger, WUpdateSpdF)
                    If WUpdateSpdF Then
                        SpdInput_On_GaiTanka(Wrow, True)
                    End If

                Case 20  'GAIKIN
                    SpdComm.SetCellValue_Decimal(spd1_Main, Wrow + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu, WInteger, WUpdateSpdF)
                    If WUpdateSpdF Then
                        SpdInput_On_GaiKin(Wrow, True)
                    End If

                Case 29  'KAZEI_KBN
                    ' The kazei code goes to field 40 and its name to field 29, matching how
                    ' EditorUpdateFromCell case 29 reads field 40 to set the combo.
                    SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(40).Dan, m_SpdInfo.Fld(40).Retu, WString, WUpdateSpdF)

                    If WUpdateSpdF Then
                        SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu, WText, False)
                        SpdInput_On_Kazei(Wrow, True)
                    End If

                Case 5, 6  'SIGEN_F_SIGEN, BIKOU,KEN_NO,GENBA_ADR,GENBA_TEL3

                    ' Fields 5 and 6 are stored as typed, at the Tag's own index, with no
                    ' follow-up processing.
                    SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(WTagNo).Dan, m_SpdInfo.Fld(WTagNo).Retu, WValue, WUpdateSpdF)

                Case 24  'SRYAKNAME

                    Dim WSIRE_TANTOU_SIME, WSIRE_SIME_TASK As String
                    WSIRE_TANTOU_SIME = ""
                    WSIRE_SIME_TASK = ""

                    If WValue <> "" Then
                        Dim WList As New List(Of String)
                        Dim reader As New System.IO.StringReader(WValue)
                        ' Line endings are converted to CR, so CRLF, LF and CR input all split the
                        ' same way.
                        Dim WLine As String = reader.ReadToEnd.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)

                        Dim aryLine() As String = WLine.Split(CChar(vbCr))
                        For Each buf As String In aryLine
                            WList.Add(buf)
                        Next

                        ' MAX_SYO is the last line index. Split always returns at least one
                        ' element, so this is 0 or more.
                        Dim MAX_SYO As Integer = WList.Count - 1

                        ' A single line fills only field 24 and leaves field 25 as it was.
                        If MAX_SYO = 0 Then

                            WSIRE_TANTOU_SIME = Com06.Com06_StrCut(WList.Item(0).Trim, 20, "L", False).Trim

                            SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu, WSIRE_TANTOU_SIME, WUpdateSpdF)
                        ElseIf MAX_SYO > 0 Then
                            ' With several lines, the first goes to field 24 and the second to
                            ' field 25, each cut with 20 and trimmed; later lines are dropped. For
                            ' AB, CD and EF on three lines, field 24 gets AB, field 25 gets CD,
                            ' and EF is discarded.
                            For cnt As Integer = 0 To MAX_SYO
                                Select Case cnt
                                    Case 0
                                        WSIRE_TANTOU_SIME = Com06.Com06_StrCut(WList.Item(cnt).Trim, 20, "L", False).Trim
                                        SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu, WSIRE_TANTOU_SIME, WUpdateSpdF)
                                    Case 1
                                        WSIRE_SIME_TASK = Com06.Com06_StrCut(WList.Item(cnt).Trim, 20, "L", False).Trim
                                        SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu, WSIRE_SIME_TASK, WUpdateSpdF)
                                    Case Else
                                        Exit For
                                End Select
                            Next

                        End If
                    Else
                        ' An empty entry clears only field 24; field 25 keeps its value.
                        WSIRE_TANTOU_SIME = ""
                        SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu, WSIRE_TANTOU_SIME, WUpdateSpdF)
                    End If

                Case 25  'TAIKA KIJITU

                    ' Direct edits to field 25 get the same Com06_StrCut with 20 as the second
                    ' line of field 24.
                    WValue = Com06.Com06_StrCut(WValue, 20, "L", False).Trim
                    SpdComm.SetCellValue_String(spd1_Main, Wrow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu, WValue, WUpdateSpdF)

                Case Else
                    ' Any Tag not handled above is reported like a missing Tag, and nothing is
                    ' written.
                    WW_ERR_MES = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf &
                                       "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                    Exit Sub

            End Select

            ' ChangeKosinBtnStateToCanUse runs only when case 1, case 26 or a setter left
            ' WUpdateSpdF True.
            If WUpdateSpdF Then
                ChangeKosinBtnStateToCanUse()
            End If

            Exit Sub
        Catch ex As Exception
            Dim sm As New StackTrace
            Dim sf As StackFrame = sm.GetFrame(0)
            ' Frame 0 is CellUpdateFromEditor itself, so the message names this method.
            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Sub
        Finally
            ' Also shows the messages set for a missing or unhandled Tag, which leave through Exit
            ' Sub without an exception.
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
