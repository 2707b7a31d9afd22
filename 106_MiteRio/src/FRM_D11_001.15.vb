' Copies the value of whichever floating editor control is active back into the record block of
' the main spreadsheet, then hands off to a per-field follow-up routine (SpdInput_On_*) that
' updates the dependent cells. Each record spans m_SpdInfo.DanSuu grid rows, and every field is
' found by adding its Dan row offset and Retu column from m_SpdInfo.Fld to the block's first row.
' The write-back uses shared form state: m_curEditor and m_curRow say what is being edited, and
' the m_MeisaiInput_* structures hold product, warehouse and order-line master data between calls.
' A separate search scans the grid's record blocks for a JDATA_NO/JMEI_SEQ pair, and a key hook
' routes Tab out of editor controls.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

    'スプレッド項目管理
#Region "スプレッド項目管理部分"

#End Region

    '現在処理中の売上データ

    ' ** 作業用変数 **

#Region "フォーム内で使用するデータタイプ"

#End Region

    ''' <summary>
    ''' エディタコントロールの値をスプレッドに反映
    ''' </summary>
    ''' <param name="PI_NewFocusCtl"></param>
    Private Sub CellUpdateFromEditor(Optional PI_NewFocusCtl As Control = Nothing)

        ' Any text left in RtnMsg is shown in a message box by the Finally block, even when an
        ' Exit Sub inside the Try leaves early.
        Dim RtnMsg As String = ""
        Dim CellTextId As Integer = -1
        Dim wRow As Integer
        Dim wState As Boolean = False
        Dim wStrWork As String = ""
        Dim wNumWork As Decimal
        Dim w_JMeisaiSeq As String = ""
        Dim w_JNum As Integer
        Dim w_StrHA As String = ""
        Dim w_Denku_Cd As String
        Dim w_Denku_Rm As String
        Dim isSetValue As Boolean = False

        Try

            ' Without an active editor there is nothing to write back, so the method ends quietly.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Focus passes through btnF12 first, so the next assignment is always a real change of
            ' focus, even when the target is the editor itself.
            Me.ActiveControl = btnF12
            If PI_NewFocusCtl Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            ' Gives the first grid row of the record block that holds the current row; with DanSuu
            ' 2 and m_curRow 5 this is 5 - 1 = 4.
            wRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' The editor's Tag carries the fldId of the field it edits; a missing or non-numeric
            ' Tag leaves -1.
            If IsNumeric(m_curEditor.Tag) Then
                CellTextId = CInt(m_curEditor.Tag)
            End If

            If CellTextId = -1 Then
                RtnMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf _
                            & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Sub
            End If

            ' Each editor type puts its value in a different work variable: text and date in
            ' wStrWork, numbers in wNumWork, and drop-down list choices in w_StrHA (item Tag) and
            ' w_JMeisaiSeq (item text). Any other editor type leaves wState False, so nothing is
            ' written.
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        wState = .Modified
                        wStrWork = .Text

                    End With
                Case "Ctl_GcColorNum"
                    With CType(m_curEditor, Ctl_GcColorNum)
                        wState = .Modified
                        wNumWork = CDec(.Value)

                    End With
                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        wState = .Modified
                        ' An empty date leaves wStrWork as "", so the cell is cleared rather than
                        ' given stale text.
                        If .Value.HasValue Then
                            wStrWork = Trim(.Text)
                        End If
                    End With
                Case "Ctl_GcColorCombo"
                    With CType(m_curEditor, Ctl_GcColorCombo)
                        wState = .Modified
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            w_JNum = .SelectedIndex
                            ' With no selection, SelectedIndex is -1, and both the code and the
                            ' text stay empty.
                            If w_JNum >= 0 Then
                                w_StrHA = CStr(.SelectedItem.Tag)
                                w_JMeisaiSeq = .SelectedItem.Text
                            End If
                        Else
                            wStrWork = Trim(.Text)
                        End If
                    End With
            End Select

            ' Only an editor whose Modified flag is set writes to the grid; an unchanged value
            ' causes no recalculation.
            If Not wState Then
                Exit Sub
            End If

            With m_SpdInfo
                ' The record's DENKU_CD cell is read before the Select, and this value is what the
                ' LOT_NO case passes on.
                w_Denku_Cd = SpdComm.GetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.DENKU_CD)).Dan, .Fld(CInt(fldId.DENKU_CD)).Retu)
                FK07.FK07_GetDenkuIdx(m_Denku, w_Denku_Cd)

                ' w_Denku_Rm is taken from the G_TANKA_FL cell and is used only by the LOT_NO
                ' case.
                w_Denku_Rm = SpdComm.GetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.G_TANKA_FL)).Dan, .Fld(CInt(fldId.G_TANKA_FL)).Retu)

                ' After a cell is written, each case tests isSetValue. Only when it is True does
                ' the field's follow-up routine run, and it then also decides whether the update
                ' button is enabled at the end.
                Select Case CellTextId
                    Case fldId.JYU_NO
                        ' This case sets isSetValue itself, so the update button is always enabled
                        ' after an order line number is entered. A JMEI_SEQ of 0 in the held order
                        ' line clears the line's order-linked cells; any other value fills them
                        ' from that line.
                        isSetValue = True
                        If m_MeisaiInput_JLineNo.JMEI_SEQ = 0 Then
                            SpdInput_On_JLineNo_Clear(wRow, True)
                        Else
                            SpdInput_On_JLineNo_Input(wRow, m_MeisaiInput_JLineNo, True)
                        End If

                        '↓画面のボタン状態を処理可能に変更するため追加(2014/09/02)
                        Application.DoEvents()
                    Case fldId.DENKU_RM
                        ' The selected item's Tag goes into DENKU_CD. Its text goes to DENKU_RM
                        ' only after the code cell was written, and KAZEI_RM works the same way.
                        SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.DENKU_CD)).Dan, .Fld(CInt(fldId.DENKU_CD)).Retu, w_StrHA, isSetValue)
                        If isSetValue Then
                            SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.DENKU_RM)).Dan, .Fld(CInt(fldId.DENKU_RM)).Retu, w_JMeisaiSeq, False)
                            SpdInput_On_Denku(wRow, True)
                        End If
                    ' A blank code resets the held product. A code equal to the held HIN_CD reuses
                    ' it without a search. A new code is looked up, and a return of 0 copies the
                    ' search result into m_MeisaiInput_Hin.
                    Case fldId.HIN_CD
                        If wStrWork = "" Then
                            m_MeisaiInput_Hin.Initialize()
                        Else
                            If wStrWork <> m_MeisaiInput_Hin.HIN_CD Then
                                If FK02.FK02_Search_Hin(wStrWork, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0) = 0 Then
                                    m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                Else
                                    ' A failed lookup blanks the editor and clears its Modified
                                    ' flag, so a blank code goes into the cell and the clear path
                                    ' runs below.
                                    With CType(m_curEditor, Ctl_GcColorText)
                                        .Text = ""
                                        .Modified = False
                                        m_MeisaiInput_Hin.Initialize()
                                        wStrWork = ""
                                    End With
                                End If
                            End If
                        End If

                        SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.HIN_CD)).Dan, .Fld(CInt(fldId.HIN_CD)).Retu, wStrWork, isSetValue)

                        If isSetValue Then
                            If wStrWork = "" Then
                                SpdInput_On_HinCd_Clear(wRow, True)
                            Else
                                SpdInput_On_HinCd_Input(wRow, m_MeisaiInput_Hin, True)
                            End If
                            '↓画面のボタン状態を処理可能に変更するため追加(2014/09/02)
                            Application.DoEvents()
                        End If
                    ' A master search runs only when the held warehouse has a blank code. It uses
                    ' the text of txtEditorStr_Cd, and the code, name and business code it finds
                    ' are stored trimmed. A warehouse already held is written as it stands.
                    Case fldId.SOUKO_CD
                        If m_MeisaiInput_Souko.SOUKO_CD.Trim = "" Then
                            FK02.FK02_Search_Souko(txtEditorStr_Cd.Text.Trim(), False, FK02.FK02Siyokbn.SiyoAll, "", -1)
                            With m_MeisaiInput_Souko
                                .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                                .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                                .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                            End With
                        End If
                        SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.SOUKO_CD)).Dan, .Fld(CInt(fldId.SOUKO_CD)).Retu, m_MeisaiInput_Souko.SOUKO_CD, isSetValue)
                        If isSetValue Then
                            ' The name and business code follow only when the code cell reports a
                            ' change, like the other code-and-name pairs.
                            SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.SOUKO_RM)).Dan, .Fld(CInt(fldId.SOUKO_RM)).Retu, m_MeisaiInput_Souko.SOUKO_RM, False)
                            SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.Sou_JIGYOU_CD)).Dan, .Fld(CInt(fldId.Sou_JIGYOU_CD)).Retu, m_MeisaiInput_Souko.Souko_JIGYOU_CD, False)
                            ' A new warehouse resets the lot cells, so no lot data from the
                            ' previous warehouse stays on the line.
                            SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.LOT_NO)).Dan, .Fld(CInt(fldId.LOT_NO)).Retu, "", False)
                            SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(CInt(fldId.LOT_RENBAN)).Dan, .Fld(CInt(fldId.LOT_RENBAN)).Retu, 0, False)
                            SpdComm.SetCellValue_Date(spd1_Main, wRow + .Fld(CInt(fldId.SELL_BY_YMD)).Dan, .Fld(CInt(fldId.SELL_BY_YMD)).Retu, "", False)
                            SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.LOT_IN_YMD)).Dan, .Fld(CInt(fldId.LOT_IN_YMD)).Retu, "", False)
                            SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(CInt(fldId.GenTnk_Lot)).Dan, .Fld(CInt(fldId.GenTnk_Lot)).Retu, 0, False)

                            SpdInput_On_Souko(wRow, True)
                        End If

                    Case fldId.LOT_NO
                        ' The lot handler receives the record's DENKU_CD and the G_TANKA_FL cell
                        ' text read above, and writes and recalculates by itself.
                        SpdInput_On_LotNo(wRow, w_Denku_Cd, w_Denku_Rm, wStrWork, isSetValue, True)

                    Case fldId.IRI_SUR, fldId.CASE_SUR
                        ' Both quantity fields share one handler; CellTextId chooses which column
                        ' receives the number.
                        SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(CInt(CellTextId)).Dan, .Fld(CInt(CellTextId)).Retu, wNumWork, isSetValue)

                        If isSetValue Then
                            SpdInput_On_IriSur_CaseSur(wRow, True)
                        End If
                    Case fldId.G_TANKA_FL
                        ' The product master is searched again with the code now in the record's
                        ' HIN_CD cell, so the follow-up works with that record's product and not
                        ' with whatever product was last held.
                        FK02.FK02_Search_Hin(SpdComm.GetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.HIN_CD)).Dan, .Fld(CInt(fldId.HIN_CD)).Retu), False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                        SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.G_TANKA_FL)).Dan, .Fld(CInt(fldId.G_TANKA_FL)).Retu, wStrWork, isSetValue)
                        If isSetValue Then
                            SpdInput_On_GTankaFl(wRow, m_MeisaiInput_Hin, True)
                        End If
                    Case fldId.TANKA_FL
                        FK02.FK02_Search_Hin(SpdComm.GetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.HIN_CD)).Dan, .Fld(CInt(fldId.HIN_CD)).Retu), False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                        SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.TANKA_FL)).Dan, .Fld(CInt(fldId.TANKA_FL)).Retu, wStrWork, isSetValue)
                        If isSetValue Then
                            SpdInput_On_TankaFl(wRow, m_MeisaiInput_Hin, True, True)
                        End If
                    Case fldId.JUR
                        SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(CInt(fldId.JUR)).Dan, .Fld(CInt(fldId.JUR)).Retu, wNumWork, isSetValue)
                        If isSetValue Then SpdInput_On_Jur(wRow, True)
                    Case fldId.SUR
                        SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(CInt(fldId.SUR)).Dan, .Fld(CInt(fldId.SUR)).Retu, wNumWork, isSetValue)
                        If isSetValue Then SpdInput_On_Sur(wRow, True)
                    Case fldId.TANI_NM
                        ' The unit name is cut by Com06_StrCut to 4 bytes (BIKOU uses 20). No
                        ' follow-up routine runs for this field.
                        wStrWork = Com06.Com06_StrCut(wStrWork, 4, "L", False).Trim
                        SpdComm.SetCellValue_String _
                            (spd1_Main, wRow + .Fld(CInt(fldId.TANI_NM)).Dan, .Fld(CInt(fldId.TANI_NM)).Retu, wStrWork, isSetValue)

                    Case fldId.GENTANKA
                        SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(CInt(fldId.GENTANKA)).Dan, .Fld(CInt(fldId.GENTANKA)).Retu, wNumWork, isSetValue)
                        If isSetValue Then SpdInput_On_GenTanka(wRow, True)
                    Case fldId.GEN_ZEIOFF_MOTO
                        SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(CInt(fldId.GEN_ZEIOFF_MOTO)).Dan, .Fld(CInt(fldId.GEN_ZEIOFF_MOTO)).Retu, wNumWork, isSetValue)
                        If isSetValue Then SpdInput_On_Genka(wRow, True)
                    Case fldId.TANKA
                        SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(CInt(fldId.TANKA)).Dan, .Fld(CInt(fldId.TANKA)).Retu, wNumWork, isSetValue)
                        If isSetValue Then SpdInput_On_Tanka(wRow, True)

                    Case fldId.KIN
                        SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(CInt(fldId.KIN)).Dan, .Fld(CInt(fldId.KIN)).Retu, wNumWork, isSetValue)
                        If isSetValue Then
                            ' When the header DEN_NO equals 999999999, no per-line amount handling
                            ' is done. Instead, lblGokeiKin is rebuilt as the sum of every
                            ' editable KIN cell.
                            If m_UriNew.DEN_NO = 999999999 Then
                                Dim RowIdx As Integer = 0
                                Dim wGokeiKin As Decimal = 0
                                ' The loop steps one record block at a time and only covers whole
                                ' blocks; with RowCount 6 and DanSuu 2, RowIdx takes 0, 2 and 4.
                                Do While RowIdx <= spd1_Main.RowCount - m_SpdInfo.DanSuu
                                    Dim wKingaku As Decimal = 0
                                    With m_SpdInfo.Fld(CInt(fldId.KIN))
                                        ' KIN cells that cannot be edited are left out of the
                                        ' total.
                                        If SpdComm.GetCellState_Editable(spd1_Main, RowIdx + .Dan, .Retu) Then
                                            wKingaku = SpdComm.GetCellValue_Decimal(spd1_Main, RowIdx + .Dan, .Retu)
                                            wGokeiKin += wKingaku
                                        End If
                                    End With
                                    RowIdx += m_SpdInfo.DanSuu
                                Loop
                                SetNumericLabelText(lblGokeiKin, wGokeiKin)
                            Else
                                SpdInput_On_Kin(wRow, True)
                            End If
                        End If

                    Case fldId.GAI_TANKA
                        SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(CInt(fldId.GAI_TANKA)).Dan, .Fld(CInt(fldId.GAI_TANKA)).Retu, wNumWork, isSetValue)
                        If isSetValue Then SpdInput_On_GaiTanka(wRow, True)
                    Case fldId.GAI_KIN
                        SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(CInt(fldId.GAI_KIN)).Dan, .Fld(CInt(fldId.GAI_KIN)).Retu, wNumWork, isSetValue)
                        If isSetValue Then SpdInput_On_GaiKin(wRow, True)

                    Case fldId.KAZEI_RM
                        ' Same write order as DENKU_RM: the selected item's Tag goes to KAZEI_CD,
                        ' and its text goes to KAZEI_RM only after that.
                        SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.KAZEI_CD)).Dan, .Fld(CInt(fldId.KAZEI_CD)).Retu, w_StrHA, isSetValue)
                        If isSetValue Then
                            SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(fldId.KAZEI_RM)).Dan, .Fld(CInt(fldId.KAZEI_RM)).Retu, w_JMeisaiSeq, False)
                            SpdInput_On_Kazei(wRow, True)
                        End If

                    Case fldId.HIN_NM1, fldId.KIKAKU
                        ' Name and spec are written as typed, with no cut and no recalculation.
                        SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(CInt(CellTextId)).Dan, .Fld(CInt(CellTextId)).Retu, wStrWork, isSetValue)
                    Case fldId.BIKOU
                        Dim Delivery1 As String = ""
                        Dim Delivery2 As String = ""
                        If wStrWork <> "" Then
                            Dim lst As New List(Of String)
                            Dim funcReader As New System.IO.StringReader(wStrWork)
                            ' CRLF and a lone LF are both turned into CR before the split; "AB"
                            ' CRLF "CD" LF "EF" gives three parts, "AB", "CD" and "EF".
                            Dim s() As String = funcReader.ReadToEnd.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Split(CChar(vbCr))
                            For Each item As String In s
                                lst.Add(item)
                            Next

                            ' With a single line, BIKOU2 keeps its old value.
                            If lst.Count - 1 = 0 Then
                                '行が一つの場合
                                '文字数を２０Byte単位で切断し、１行目(非課税)に格納する	2013/10/30
                                Delivery1 = Com06.Com06_StrCut(lst(0).Trim, 20, "L", False).Trim
                                SpdComm.SetCellValue_String _
                                    (spd1_Main, wRow + .Fld(CInt(fldId.BIKOU)).Dan, .Fld(CInt(fldId.BIKOU)).Retu, Delivery1, isSetValue)
                            Else
                                ' The first part goes to BIKOU and the second to BIKOU2,
                                ' each trimmed and cut to 20 bytes. A third part and any after it
                                ' are dropped.
                                For index As Integer = 0 To (lst.Count - 1)
                                    ' The index selects the target cell: 0 is BIKOU, 1 is BIKOU2,
                                    ' and the loop stops at 2.
                                    Select Case index
                                        Case 0

                                            '文字数を２０Byte単位で切断し、１行目(非課税)に格納する		2013/10/30
                                            Delivery1 = Com06.Com06_StrCut(lst(index).Trim, 20, "L", False).Trim
                                            SpdComm.SetCellValue_String _
                                                (spd1_Main, wRow + .Fld(CInt(fldId.BIKOU)).Dan, .Fld(CInt(fldId.BIKOU)).Retu, Delivery1, isSetValue)
                                        Case 1

                                            '文字数を２０Byte単位で切断し、２行目(課税用)に格納する		2013/10/30
                                            Delivery2 = Com06.Com06_StrCut(lst(index).Trim, 20, "L", False).Trim
                                            SpdComm.SetCellValue_String _
                                                (spd1_Main, wRow + .Fld(CInt(fldId.BIKOU2)).Dan, .Fld(CInt(fldId.BIKOU2)).Retu, Delivery2, isSetValue)
                                        Case Else
                                            Exit For
                                    End Select
                                Next
                            End If
                        Else
                            '値をクリア
                            Delivery1 = ""
                            ' An empty note clears only BIKOU; BIKOU2 is left as it was.
                            SpdComm.SetCellValue_String _
                                (spd1_Main, wRow + .Fld(CInt(fldId.BIKOU)).Dan, .Fld(CInt(fldId.BIKOU)).Retu, Delivery1, isSetValue)
                        End If

                    Case fldId.BIKOU2
                        '文字数を２０Byte単位で切断し、２行目(課税用)に格納する	2013/10/30
                        wStrWork = Com06.Com06_StrCut(wStrWork, 20, "L", False).Trim
                        SpdComm.SetCellValue_String _
                            (spd1_Main, wRow + .Fld(CInt(fldId.BIKOU2)).Dan, .Fld(CInt(fldId.BIKOU2)).Retu, wStrWork, isSetValue)
                    Case Else
                        ' A Tag that names a field with no case here is reported through the
                        ' Finally block, and the button state is not touched.
                        RtnMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf _
                                & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                        Exit Sub
                End Select
            End With

            ' The update button is enabled only when some cell was actually written, so an edit
            ' that changed nothing leaves it as it was.
            If isSetValue Then
                ChangeKosinBtnStateToCanUse()
            End If

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names the class and the
            ' method where the failure was caught.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            RtnMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If RtnMsg <> "" Then
                MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when a record block other than the one starting at PI_JogaiFirstRow holds both
    ''' PI_JDataNo and PI_JMeiSeq, 15 when none does, and -255 when an exception was shown. Passing
    ''' the edited block's first row keeps it from matching itself.
    ''' </summary>
    Private Function SearchJMeiSeq_In_SpdRows(PI_JDataNo As Integer, PI_JMeiSeq As Integer, PI_JogaiFirstRow As Integer) As Integer
        Dim RtnSts As Integer = -255

        Dim RtnMsg As String = ""
        Dim wRow As Integer
        Dim wJDataNo As Integer
        Dim wJMeiSeq As Integer

        Try

            ' When rows may be added, the grid's last block is the empty input block and is left
            ' out of the search.
            Dim wLastRow As Integer = spd1_Main.RowCount - 1 '全体スプレッド　オリジナル　'WinF 1--> 0
            If m_GamenKyoka.RowAdd Then
                wLastRow -= m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' The upper bound makes the last block visited a complete one; with RowCount 10,
                ' DanSuu 2 and RowAdd on, wLastRow is 7, and blocks start at rows 0, 2, 4 and 6.
                For wRow = 0 To (wLastRow - .DanSuu + 1) Step .DanSuu
                    If wRow <> PI_JogaiFirstRow Then
                        wJDataNo = SpdComm.GetCellValue_Integer(spd1_Main, wRow + .Fld(CInt(fldId.JDATA_NO)).Dan, .Fld(CInt(fldId.JDATA_NO)).Retu)
                        wJMeiSeq = SpdComm.GetCellValue_Integer(spd1_Main, wRow + .Fld(CInt(fldId.JMEI_SEQ)).Dan, .Fld(CInt(fldId.JMEI_SEQ)).Retu)
                        ' A match needs both numbers to be equal, and the first match found ends
                        ' the search.
                        If (wJDataNo = PI_JDataNo) And (wJMeiSeq = PI_JMeiSeq) Then
                            RtnSts = 0
                            Return RtnSts
                        End If
                    End If
                Next
            End With
            RtnSts = 15
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            RtnMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If RtnMsg <> "" Then
                MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnSts

    End Function

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        ' Characters 4 to 9 of the control name are compared with "Editor", so a name such as
        ' txtEditorStr_Cd counts as an editor control.
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Keys.Tab Then
                '↓半角カナ対応時修正	2013/10/30
                Call Com09.SetFocusToNextControl(Me, Me.spd1, True, True, True)
                Return True
            End If
        End If

        ' Any other key, or any key outside an editor, goes to the base form's normal dialog key
        ' handling.
        Return MyBase.ProcessDialogKey(keyData)

    End Function

End Class
