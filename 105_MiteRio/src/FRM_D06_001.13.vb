' Commits whatever was typed into the floating cell editor back into the detail spreadsheet, and
' sends Tab from those editors to the form's own focus routine. CellUpdateFromEditor reads the
' editor held in m_curEditor, whose Tag names a spreadsheet field index. It takes the value in the
' form that editor type provides and stops if nothing was modified. It then writes one or more
' cells of the current record through the SpdComm setters. Each setter reports a change through
' W_OnChangeFl, and only a change triggers the matching SpdInput_On_* handler and enables the
' update button. Errors are collected in W_ErrPos and shown once in the Finally block.
Option Explicit On


Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '明細入力中の商品情報 -----------------------------------------------------------------------------------------

    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)
        ' Holds any error text; the Finally block shows a warning only when this is non-empty, so
        ' every early Exit Try must set it first.
        Dim W_ErrPos As String = ""
        ' Stays -1 when the editor Tag is not numeric, which is reported as an error.
        Dim W_Idx As Integer = -1
        Dim W_Row As Integer 'ver1.17 対象行
        Dim W_Modified As Boolean = False
        Dim W_CelEditor_Text As String = ""
        Dim W_CelEditor_NumValue As Decimal = 0
        Dim W_CelEditor_String As String = ""
        Dim W_SelectedText As String = "" 'ver1.17 セレクトアイテムの表示文字を取得

        Dim W_Denku_CD As String

        ' Filled by each SpdComm setter that receives it and then tested to decide whether
        ' dependent cells are recalculated.
        Dim W_OnChangeFl As Boolean = False

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Moving focus to btnF12 first makes the editor lose focus before focus is assigned
            ' again below.
            Me.ActiveControl = Me.btnF12 'ver1.13

            '------------------------------------------------------
            'フォーカスの枠を消すため
            '------------------------------------------------------
            If PI_NewFocusCtl Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            '対象行をセット
            W_Row = m_curRow - m_curRow Mod m_SpdInfo.DanSuu

            '------------------------------------------------------
            'Editorの変更をチェック(TagにSPREADの項目インデックスをセットされている)
            '------------------------------------------------------
            If IsNumeric(m_curEditor.Tag) Then
                ' The Tag carries the field index that the Select Case below dispatches on.
                W_Idx = m_curEditor.Tag
            End If

            If W_Idx = -1 Then
                W_ErrPos = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & ControlChars.CrLf & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Try
            End If

            Dim W_Hin_TanKbn As String 'ver1.17 商品単位区分

            ' Matches on the runtime class name, so an editor of any other type leaves W_Modified
            ' False and the routine ends silently.
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        W_Modified = .Modified
                        W_CelEditor_Text = .Text
                    End With
                Case "Ctl_GcColorNum"
                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        W_Modified = .Modified
                        ' Numeric editors are read through Value rather than Text, so the later
                        ' Decimal setters get a number.
                        W_CelEditor_NumValue = .Value
                    End With
                Case "Ctl_GcColorDate"
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        W_Modified = .Modified
                        ' A cleared date leaves W_CelEditor_Text as "", which the date setter then
                        ' stores as a blank date.
                        If .Value IsNot Nothing Then 'ver1.15
                            W_CelEditor_Text = Trim(.Text)
                        End If
                    End With

                Case "Ctl_GcColorCombo"
                    With DirectCast(m_curEditor, Ctl_GcColorCombo)
                        W_Modified = .Modified

                        ' For list-only combos, the code comes from the selected item's Tag and
                        ' the label from its Text, and both stay "" when nothing is selected
                        ' (SelectedIndex -1). Editable combos give their trimmed text instead.
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            Dim intSeq As Integer 'ver1.17 Seqはあるかないかだけチェックすればよいため
                            intSeq = .SelectedIndex
                            If intSeq >= 0 Then
                                W_CelEditor_String = CStr(.SelectedItem.Tag)
                                W_SelectedText = .SelectedItem.Text
                            End If
                        Else
                            W_CelEditor_Text = Trim(.Text)
                        End If
                    End With
            End Select

            '変更が無い場合は画面更新終了
            If W_Modified = False Then
                ' Leaving here still runs Finally, but W_ErrPos is empty, so no message appears.
                Exit Sub
            End If

            ' Field 38 holds the row's slip-type code; it and m_Denku are passed to
            ' FK07_GetDenkuIdx before any cell is changed.
            With m_SpdInfo.Fld(38)
                W_Denku_CD = SpdComm.GetCellValue_String(spd1_Main, W_Row + .Dan, .Retu)
            End With
            FK07.FK07_GetDenkuIdx(m_Denku, W_Denku_CD) 'ver1.13


            'ver1.17 商品単位を取得する 'ver1.18 取得位置をここに変更
            With m_SpdInfo.Fld(12)
                ' Read before the dispatch because Case 8 uses it: "K" selects the alternate cost
                ' price fields.
                W_Hin_TanKbn = SpdComm.GetCellValue_String(spd1_Main, W_Row + .Dan, .Retu)
            End With


            'スプレッドのセルに反映
            Select Case W_Idx

                ' The combo's code goes to hidden field 38, and the visible label in field 1 is
                ' refreshed only when that code actually changed.
                Case 1 '伝区分
                    With m_SpdInfo.Fld(38) '伝区分
                        Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_String, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            With m_SpdInfo.Fld(1)
                                SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_SelectedText, False)
                            End With
                            'ver1.07 取消残は残数＝0とするため
                            SpdInput_On_Denku(W_Row, True)

                        End If
                    End With

                ' Same code/label pattern as Case 1, storing the code in field 45 and the label in
                ' field 2.
                Case 2
                    With m_SpdInfo.Fld(45) '区分
                        SpdComm.SetCellValue_Integer(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_String, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            With m_SpdInfo.Fld(2) '区分
                                SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_SelectedText, False)
                            End With
                        End If
                    End With

                ' An empty code clears the cached product. A code equal to the cached HIN_CD skips
                ' the lookup. Otherwise FK02_Search_Hin returning 0 means found, and the result is
                ' copied from FK02.gusrFK02_Hin.
                Case 3 '品番
                    If W_CelEditor_Text = "" Then
                        m_MeisaiInput_Hin.Initialize()
                    Else
                        If W_CelEditor_Text <> m_MeisaiInput_Hin.HIN_CD Then
                            If FK02.FK02_Search_Hin(W_CelEditor_Text, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0) = 0 Then
                                m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                            Else
                                ' On a failed lookup, the editor text and its Modified flag are
                                ' reset and the cache is cleared, so a blank product code is
                                ' written to the cell.
                                With DirectCast(m_curEditor, Ctl_GcColorText)
                                    .Text = ""
                                    .Modified = False
                                End With
                                m_MeisaiInput_Hin.Initialize()
                                W_CelEditor_Text = ""
                            End If
                        End If
                    End If

                    With m_SpdInfo.Fld(3) '品番
                        SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_Text, W_OnChangeFl)
                        ' A change runs either the clear handler or the input handler with the
                        ' cached product, so the row's dependent cells follow the new code.
                        If W_OnChangeFl = True Then
                            If W_CelEditor_Text = "" Then
                                SpdInput_On_HinCd_Clear(W_Row, True)
                            Else
                                SpdInput_On_HinCd_Input(W_Row, m_MeisaiInput_Hin, True)
                            End If
                            ' Lets pending window messages be processed after the row has been
                            ' refilled.
                            System.Windows.Forms.Application.DoEvents()

                        End If
                    End With

                ' The warehouse master is searched only when no warehouse is cached yet, using the
                ' text of txtEditorStr_Cd; the trimmed code, name and business code are copied
                ' into m_MeisaiInput_Souko.
                Case 6 '倉庫
                    If m_MeisaiInput_Souko.SOUKO_CD.Trim = "" Then
                        FK02.FK02_Search_Souko(txtEditorStr_Cd.Text.Trim, False, FK02.FK02Siyokbn.SiyoAll, "", -1)
                        With m_MeisaiInput_Souko
                            .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                            .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                            .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                        End With
                    End If

                    With m_SpdInfo.Fld(6) '倉庫
                        SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, m_MeisaiInput_Souko.SOUKO_CD, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            'ver1.07 内部保持用
                            With m_SpdInfo.Fld(7)
                                SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, m_MeisaiInput_Souko.SOUKO_RM, False)
                            End With
                            With m_SpdInfo.Fld(39)
                                SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, m_MeisaiInput_Souko.Souko_JIGYOU_CD, False)
                            End With

                            With m_SpdInfo.Fld(8) 'ver1.12 LOT
                                SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, "", False)
                            End With

                            With m_SpdInfo.Fld(9) 'ver1.15 LOT連番
                                Call SpdComm.SetCellValue_Integer(spd1_Main, W_Row + .Dan, .Retu, 0, False)
                            End With

                            With m_SpdInfo.Fld(11) 'ver1.14
                                Call SpdComm.SetCellValue_Date(spd1_Main, W_Row + .Dan, .Retu, "", False)
                            End With
                            With m_SpdInfo.Fld(57) 'ver1.14
                                Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, "", False)
                            End With

                            With m_SpdInfo.Fld(55) 'ver1.15
                                Call SpdComm.SetCellValue_Integer(spd1_Main, W_Row + .Dan, .Retu, 0, False)
                            End With
                            '---------------------------------------
                            SpdInput_On_Souko(W_Row, True)

                        End If
                    End With

                ' Copies the lot number typed in, plus the lot sequence and date held in
                ' m_MeisaiInput_LotNo, into the row, then decides which cost price to use.
                Case 8 'ver1.12 LOT№
                    Dim W_FocusOut As Boolean = False

                    With m_SpdInfo.Fld(8)
                        Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_Text, False)
                    End With
                    With m_SpdInfo.Fld(9) 'ver1.15 LOT連番
                        Call SpdComm.SetCellValue_Integer(spd1_Main, W_Row + .Dan, .Retu, m_MeisaiInput_LotNo.LOT_RENBAN, W_OnChangeFl)
                    End With

                    With m_SpdInfo.Fld(11) 'ver1.14
                        Call SpdComm.SetCellValue_Date(spd1_Main, W_Row + .Dan, .Retu, m_MeisaiInput_LotNo.SELL_BY_YMD, False)
                    End With

                    'ver1.18 原単価を単位区分を見て設定する
                    If W_CelEditor_Text = "" Then
                        'LOT未入力の場合は商品マスタの原単価
                        With m_SpdInfo.Fld(3) 'ver1.18
                            FK02.FK02_Search_Hin(SpdComm.GetCellValue_String(spd1_Main, W_Row + .Dan, .Retu), False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                            m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                            If W_Hin_TanKbn = "K" Then
                                W_CelEditor_NumValue = m_MeisaiInput_Hin.HGEN_JUR_TNK_NUKI

                            Else
                                W_CelEditor_NumValue = m_MeisaiInput_Hin.HGEN_TNK_NUKI
                            End If
                        End With
                    Else
                        'LOT入力時はLOTの原単価
                        If W_Hin_TanKbn = "K" Then
                            W_CelEditor_NumValue = m_MeisaiInput_LotNo.LOT_GENTANKA_JYU
                        Else
                            W_CelEditor_NumValue = m_MeisaiInput_LotNo.LOT_GENTANKA
                        End If

                    End If

                    With m_SpdInfo.Fld(22) 'ver1.12
                        ' W_FocusOut is passed where other cases pass W_OnChangeFl, and it is
                        ' tested below to decide whether SpdInput_On_GenTanka recalculates from
                        ' the new field 22 value.
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_NumValue, W_FocusOut)
                    End With

                    ' Fields 55, 5, 19 and 57 are then filled from the same cost price and lot
                    ' record, passing True as the last setter argument.
                    With m_SpdInfo.Fld(55)
                        SpdComm.SetCellValue_Decimal(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_NumValue, True)
                    End With

                    With m_SpdInfo.Fld(5) 'ver1.12
                        Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, m_MeisaiInput_LotNo.KIKAKU, True)
                    End With

                    With m_SpdInfo.Fld(19) 'ver1.12
                        Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, m_MeisaiInput_LotNo.TANI_NM, True)
                    End With

                    With m_SpdInfo.Fld(57) ' ver1.12
                        Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, m_MeisaiInput_LotNo.LOT_IN_YMD, True)
                    End With

                    If W_FocusOut = True Then
                        Call SpdInput_On_GenTanka(W_Row, True)
                    End If


                ' A changed delivery date is handed to SpdInput_On_MeiNoukiYmd to update the row.
                Case 10      ' 明細納期日
                    With m_SpdInfo.Fld(10)
                        Call SpdComm.SetCellValue_Date(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_Text, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            SpdInput_On_MeiNoukiYmd(W_Row, True)
                        End If
                    End With

                ' Both field indexes share one handler; Fld(W_Idx) selects the field being edited.
                Case 14,
                     15
                    With m_SpdInfo.Fld(W_Idx)
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_NumValue, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            SpdInput_On_IriSur_CaseSur(W_Row, True)
                        End If
                    End With

                ' The product is read again from the row's own field 3 code before
                ' SpdInput_On_GTankaFl runs, so the handler gets the product of this row, whatever
                ' the cache held before.
                Case 12
                    With m_SpdInfo.Fld(3) 'ver1.05
                        FK02.FK02_Search_Hin(SpdComm.GetCellValue_String(spd1_Main, W_Row + .Dan, .Retu), False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                    End With

                    With m_SpdInfo.Fld(12) ' 原単価区分対応
                        Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_Text, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            SpdInput_On_GTankaFl(W_Row, m_MeisaiInput_Hin, True)
                        End If
                    End With

                ' Same re-lookup as Case 12, feeding SpdInput_On_TankaFl for the price-type field
                ' 13.
                Case 13
                    With m_SpdInfo.Fld(3) 'ver1.05
                        FK02.FK02_Search_Hin(SpdComm.GetCellValue_String(spd1_Main, W_Row + .Dan, .Retu), False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                    End With

                    With m_SpdInfo.Fld(13) ' 単価区分対応
                        Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_Text, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            SpdInput_On_TankaFl(W_Row, m_MeisaiInput_Hin, True, True)
                        End If
                    End With

                ' Cases 17 through 21 each write the number to their own field and, on change,
                ' call the handler that recalculates the amounts depending on that field.
                Case 17
                    With m_SpdInfo.Fld(17)
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_NumValue, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            SpdInput_On_Jur(W_Row, True)
                        End If
                    End With

                Case 16
                    With m_SpdInfo.Fld(16)
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_NumValue, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            SpdInput_On_Sur(W_Row, True)
                        End If
                    End With

                ' The unit name is shortened by Com06_StrCut to a width of 4 and then trimmed; no
                ' recalculation follows.
                Case 19
                    W_CelEditor_Text = Com06.Com06_StrCut(W_CelEditor_Text, 4, "L", False).Trim
                    With m_SpdInfo.Fld(19)
                        Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_Text, W_OnChangeFl)
                    End With

                ' A changed cost unit price is passed to SpdInput_On_GenTanka, the same handler
                ' Case 8 uses.
                Case 22
                    With m_SpdInfo.Fld(22)
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_NumValue, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            SpdInput_On_GenTanka(W_Row, True)
                        End If

                    End With

                Case 23
                    With m_SpdInfo.Fld(23)
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_NumValue, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            'ver1.07 
                            SpdInput_On_Genka(W_Row, True)
                        End If
                    End With

                ' A changed selling unit price is passed to SpdInput_On_Tanka.
                Case 24               ' 単価
                    With m_SpdInfo.Fld(24)
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_NumValue, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            SpdInput_On_Tanka(W_Row, True)
                        End If
                    End With

                Case 25
                    With m_SpdInfo.Fld(25)
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_NumValue, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            SpdInput_On_Kin(W_Row, True)
                        End If
                    End With

                ' Fields 20 and 21 each have their own handler (SpdInput_On_GaiTanka and
                ' SpdInput_On_GaiKin).
                Case 20
                    With m_SpdInfo.Fld(20)
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_NumValue, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            SpdInput_On_GaiTanka(W_Row, True)
                        End If
                    End With

                Case 21
                    With m_SpdInfo.Fld(21)
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_NumValue, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            SpdInput_On_GaiKin(W_Row, True)
                        End If
                    End With

                ' The tax-type code is stored in field 40 and its label in field 31, following the
                ' same pattern as Case 1.
                Case 31 '課税区分
                    With m_SpdInfo.Fld(40) '課税区分
                        Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_String, W_OnChangeFl)
                        If W_OnChangeFl = True Then
                            With m_SpdInfo.Fld(31) '課税区分
                                SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_SelectedText, False)
                            End With
                            SpdInput_On_Kazei(W_Row, True)
                        End If
                    End With

                ' Plain text fields, stored as typed with no dependent recalculation.
                Case 4, 5
                    With m_SpdInfo.Fld(W_Idx)
                        Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_Text, W_OnChangeFl)
                    End With

                ' A multi-line product name is split into its two name fields.
                Case 26
                    Dim W_Hin_Mei1 As String = ""
                    Dim W_Tmp_CelEditor_Text As String = ""

                    '品名を分離する
                    If W_CelEditor_Text <> "" Then
                        Dim lstDtl As New List(Of String)

                        ' Converts CRLF and LF to CR and then splits on CR, so "A" CrLf "B" Lf "C"
                        ' becomes three lines: "A", "B" and "C".
                        For Each s As String In New IO.StringReader(W_CelEditor_Text).ReadToEnd().Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Split(ControlChars.Cr)
                            lstDtl.Add(s)
                        Next

                        ' Exactly one line fills only field 26 and leaves field 27 as it was.
                        If lstDtl.Count - 1 = 0 Then
                            W_Hin_Mei1 = Com06.Com06_StrCut(lstDtl.Item(0).Trim, 20, "L", False).Trim
                            With m_SpdInfo.Fld(26)
                                Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_Hin_Mei1, W_OnChangeFl)
                            End With


                        Else
                            ' The first line goes to field 26 and the second to field 27, each cut
                            ' by Com06_StrCut to width 20; the loop exits at the third line, so
                            ' "C" in the example is dropped. The second write replaces the change
                            ' flag left by the first.
                            For ix As Integer = 0 To lstDtl.Count - 1
                                Select Case ix
                                    Case 0 '品名１
                                        W_Hin_Mei1 = Com06.Com06_StrCut(lstDtl.Item(ix).Trim, 20, "L", False).Trim
                                        With m_SpdInfo.Fld(26)
                                            Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_Hin_Mei1, W_OnChangeFl)
                                        End With

                                    Case 1 '品名２
                                        W_Tmp_CelEditor_Text = Com06.Com06_StrCut(lstDtl.Item(ix).Trim, 20, "L", False).Trim
                                        With m_SpdInfo.Fld(27)
                                            Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_Tmp_CelEditor_Text, W_OnChangeFl)
                                        End With

                                    Case Else
                                        Exit For
                                End Select
                            Next
                        End If
                    Else
                        ' Clearing the editor blanks only field 26; field 27 keeps its value.
                        W_Hin_Mei1 = ""
                        With m_SpdInfo.Fld(26)
                            Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_Hin_Mei1, W_OnChangeFl)
                        End With

                    End If

                ' The second name line is shortened to width 20 the same way as in Case 26.
                Case 27
                    W_CelEditor_Text = Com06.Com06_StrCut(W_CelEditor_Text, 20, "L", False).Trim
                    With m_SpdInfo.Fld(27)
                        Call SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_Text, W_OnChangeFl)
                    End With


                ' The supplier code follows the same cache-and-lookup rules as the product code in
                ' Case 3, using FK02_Search_Sirsk and m_MeisaiInput_Sirsk.
                Case 28 'ver1.10  仕入先CD
                    If W_CelEditor_Text = "" Then
                        m_MeisaiInput_Sirsk.Initialize()
                    Else
                        If W_CelEditor_Text <> m_MeisaiInput_Sirsk.SIRSK_CD Then
                            If FK02.FK02_Search_Sirsk(W_CelEditor_Text, False, FK02.FK02Siyokbn.SiyoOn, "", 0, 0) = 0 Then
                                m_MeisaiInput_Sirsk = FK02.gusrFK02_Sirsk
                            Else
                                With DirectCast(m_curEditor, Ctl_GcColorText)
                                    .Text = ""
                                    .Modified = False
                                End With
                                m_MeisaiInput_Sirsk.Initialize()
                                W_CelEditor_Text = ""
                            End If
                        End If
                    End If

                    With m_SpdInfo.Fld(28) '仕入先
                        SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, W_CelEditor_Text, W_OnChangeFl)
                        ' The supplier short name is refreshed only when the code cell changed; a
                        ' failed lookup leaves the cache cleared, so its name is written as well.
                        If W_OnChangeFl = True Then
                            With m_SpdInfo.Fld(29) '仕入先名
                                SpdComm.SetCellValue_String(spd1_Main, W_Row + .Dan, .Retu, m_MeisaiInput_Sirsk.SIRSK_RM, False)
                            End With
                        End If
                    End With
                Case Else
                    ' Any index without a case is reported with the same message as a non-numeric
                    ' Tag.
                    W_ErrPos = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & ControlChars.CrLf & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                    Exit Try

            End Select

            ' Only the flag from the last setter call in the chosen case reaches this point, and
            ' it enables the update button.
            If W_OnChangeFl = True Then
                Call ChangeKosinBtnStateToCanUse() '/* ver1.06
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            W_ErrPos = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & sf.GetMethod().Name

        Finally
            ' Runs on every exit path, so at most one warning is shown for each call.
            If W_ErrPos <> "" Then
                MessageBox.Show(W_ErrPos, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' コントロールのキーを処理します
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then

            If keyData = Keys.Tab Then
                Call Com09.SetFocusToNextControl(Me, Me.spd1, True, True, True)

                Return True
            End If

            Dim ret As Boolean = MyBase.ProcessDialogKey(keyData)
            Return ret
        End If

        Dim W_Ret As Boolean = MyBase.ProcessDialogKey(keyData)
        Return W_Ret
    End Function


End Class
