' Keeps a floating editor control in step with the current cell of the spread spd1_Main.
' EditorUpdateFromCell loads the cell value into m_curEditor, and for numeric fields it picks the
' sign mode from the record's denku entry. ResizeEditor fits the editor to the cell rectangle.
' HideEditor writes the value back through CellUpdateFromEditor, hides the editor and then sets
' m_curEditor to Nothing, so it must run while the editor is still set. CellUpdateFromEditor reads
' the editor according to its type, writes the value to the field cell of the current record and,
' when the cell changed, calls the matching SpdInput_On_* handler and enables the update button.
' All four methods share m_curEditor, m_curRow, m_curCol, m_SpdInfo and the cached master records
' m_MeisaiInput_Hin, m_MeisaiInput_Souko and m_MeisaiInput_Sirsk.
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

#Region "変数定義"

    'エディター

    'マスター関連
#End Region

#Region "共通関数(エディタ制御)"
    '-----------------------------------------------------------------------------------------------
    '　機能      : スプレッドのカレントセルの内容を表示しているエディタに反映する
    '　返り値    : なし
    '　機能説明  : 
    '　備考      : 
    '-----------------------------------------------------------------------------------------------
    Private Sub EditorUpdateFromCell()
        ' Collects the text of a caught exception; the Finally block shows a message box only when
        ' this is non-empty.
        Dim errMsg As String = ""

        Dim row As Integer
        Dim col As Integer

        Dim denkuText As String

        Dim denku_idx As Integer

        Dim kazeiText As String
        Dim kazei_idx As Integer = 0
        ' Rows not matched by the Select Case below keep this initial value when it is assigned to
        ' ValueSign, and so does field 9 when the value is negative.
        Dim valueSing As GrapeCity.Win.Editors.ValueSignControl = Nothing

        Dim NumValue As Decimal


        Try

            ' With no editor shown there is nothing to load; Exit Try still runs Finally, which
            ' stays silent because errMsg is empty.
            If m_curEditor Is Nothing Then
                Exit Try
            End If

            'スプレッドのセル位置を取得
            GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, row, col)

            ' col, as returned by GetSpdFldIdx, plus .Dan is used as the spread row and .Retu as
            ' the column, so the denku code is read from field 32 of the same record as the
            ' current cell.
            With m_SpdInfo.Fld(32)
                denkuText = SpdComm.GetCellValue_String(spd1_Main, col + .Dan, .Retu)
            End With

            'スプレッドのカラム項目の設定をエディタへ反映
            denku_idx = FK07_GetDenkuIdx(m_DenkuMit, denkuText)

            ' The Select Case matches the exact runtime class name as a string, so an editor of
            ' any other class, including a subclass, matches no case and is left unloaded.
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        ' Clearing Modified makes CellUpdateFromEditor treat the value just loaded
                        ' as unchanged, so leaving the cell without typing writes nothing back.
                        .Modified = False
                    End With

                Case "Ctl_GcColorNum"
                    NumValue = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                    ' row is the field index of the current cell, and the sign rule depends on
                    ' which field is being edited.
                    Select Case row
                        Case 9
                            If NumValue >= 0 Then
                                valueSing = ValueSignControl.Positive
                            End If
                        Case 10, 11
                            ' The editor gets Negative only when the denku's SUR_FUGO is -1 and
                            ' the stored value is zero or below: SUR_FUGO -1 with a value of -5
                            ' gives Negative, while a value of 3 gives None.
                            If m_DenkuMit(denku_idx).SUR_FUGO = -1 AndAlso NumValue <= 0 Then
                                valueSing = ValueSignControl.Negative
                            Else
                                valueSing = ValueSignControl.None
                            End If
                        Case 15, 17, 19
                            If m_DenkuMit(denku_idx).TANKA_FUGO = -1 AndAlso NumValue <= 0 Then
                                valueSing = ValueSignControl.Negative
                            Else
                                valueSing = ValueSignControl.None
                            End If
                        Case 16, 18, 20
                            ' The amount sign is the product of the quantity sign and the
                            ' unit-price sign: -1 × 1 = -1 and -1 × -1 = 1. If either sign is 0
                            ' the product is 0, and KNG_FUGO is used instead; for example,
                            ' SUR_FUGO 0 and TANKA_FUGO -1 give 0, so KNG_FUGO decides.
                            Dim kngfugo As Integer = (m_DenkuMit(denku_idx).SUR_FUGO * m_DenkuMit(denku_idx).TANKA_FUGO)
                            If kngfugo = 0 Then kngfugo = m_DenkuMit(denku_idx).KNG_FUGO
                            If kngfugo = -1 AndAlso NumValue <= 0 Then
                                valueSing = ValueSignControl.Negative
                            Else
                                valueSing = ValueSignControl.None
                            End If
                    End Select
                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        .ValueSign = valueSing
                        .Value = NumValue
                        .Modified = False
                    End With

                Case "Ctl_GcColorDate"
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        .Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case "Ctl_GcColorCombo"
                    Select Case row
                        Case 2  '電区
                            ' The denku index from m_DenkuMit is used directly as the combo's
                            ' SelectedIndex, so the combo items must be in the same order as
                            ' m_DenkuMit.
                            kazei_idx = denku_idx

                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = kazei_idx
                                .Modified = False
                            End With

                        Case 14 '単位
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                .Modified = False
                            End With
                        Case 24 '課税区分
                            ' The tax combo is positioned from the code stored in field 34, not
                            ' from the display text in field 24. This matches
                            ' CellUpdateFromEditor, which writes the selected item's Tag to field
                            ' 34 and its text to field 24.
                            With m_SpdInfo.Fld(34)
                                kazeiText = SpdComm.GetCellValue_String(spd1_Main, col + .Dan, .Retu)
                            End With
                            ' The index is looked up in m_KazeiUri and used as SelectedIndex, so
                            ' the combo items must follow the order of m_KazeiUri.
                            kazei_idx = FK07_GetKazeiIdx(m_KazeiUri, kazeiText)

                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = kazei_idx
                                .Modified = False
                            End With
                        Case 21
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                .Modified = False
                            End With
                    End Select
            End Select

            '各種マスタ(品名など)関連のグローバル変数の初期化
            m_MeisaiInput_Hin.Initialize()
            ' The cached master records are reset for each newly loaded cell. CellUpdateFromEditor
            ' compares typed codes against these caches to decide whether to search, so a record
            ' left over from another row is not taken as a match.
            m_MeisaiInput_Souko.Initialize()
            m_MeisaiInput_Sirsk.Initialize()

        Catch ex As Exception
            ' Frame 0 of a StackTrace(0) is this method, so the message names the class and method
            ' where the exception was caught.
            Dim ST As New StackTrace(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & ST.GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------------
    '　機能      : エディタサイズを現在のスプレッドのカレントセルの大きさにリサイズする
    '　返り値    : なし
    '　機能説明  : 
    '　備考      : 
    '-----------------------------------------------------------------------------------------------
    Private Sub ResizeEditor()
        ' Shrinking the editor by 4 pixels and offsetting it by 2 leaves a 2-pixel margin on every
        ' side: a 100x20 cell at (50,30) gives a 96x16 editor at (52,32).
        Const C_ADJUST_HEIGHT As Integer = 4
        Const C_ADJUST_WIDTH As Integer = 4

        Dim rect As New System.Drawing.Rectangle

        ' The editor is positioned only while one is assigned; the cell rectangle's Left and Top
        ' are used directly as the editor's position.
        If m_curEditor Is Nothing = False Then
            rect = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)

            ' A Button editor covers the whole cell rectangle with no margin.
            If TypeOf m_curEditor Is Button Then
                Dim btn As Button = DirectCast(m_curEditor, Button)
                btn.Width = rect.Width
                btn.Height = rect.Height
                btn.Left = rect.Left
                btn.Top = rect.Top
            Else
                With m_curEditor
                    .Width = rect.Width - C_ADJUST_WIDTH
                    .Height = rect.Height - C_ADJUST_HEIGHT
                    .Left = rect.Left + 2
                    .Top = rect.Top + 2
                End With
            End If
        End If

    End Sub

    '-----------------------------------------------------------------------------------------------
    '　機能      : エディタを非表示にする
    '　返り値    : なし
    '　機能説明  : 
    '　備考      : 
    '-----------------------------------------------------------------------------------------------
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' Collects the text of a caught exception for the message box in Finally.
        Dim errMsg As String = ""

        Try
            ' Calling this with no editor shown does nothing, so repeated calls are harmless.
            If m_curEditor Is Nothing Then
                Exit Try
            End If

            '現在表示中の入力用エディタからスプレッドのカレントセルへデータを反映
            CellUpdateFromEditor()

            'エディタを隠す
            m_curEditor.Hide()

            'スプレッドにフォーカスを戻す
            If PI_SpdFocus Then
                ' Callers pass False when they are moving focus somewhere other than the spread
                ' themselves.
                spd1.Focus()
            End If

            ' m_curEditor is cleared last because CellUpdateFromEditor and Hide both need it.
            ' Afterwards every editor method exits early until a new editor is assigned. If Hide
            ' throws, the variable stays set.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim ST As New StackTrace(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & ST.GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------------
    '　機能      : 現在のエディタの入力内容をスプレッドのカレントセルに反映する
    '　返り値    : なし
    '　機能説明  : 
    '　備考      : 
    '-----------------------------------------------------------------------------------------------
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)
        ' Holds both caught exception text and this method's own messages for an unknown field
        ' index; any non-empty value is shown once in Finally.
        Dim errMsg As String = ""

        ' -1 marks a Tag that is not numeric; this is checked right after the Tag is read.
        Dim m_curEditorIdx As Integer = -1
        Dim FirstRow As Integer

        Dim modified As Boolean = False
        Dim TextValue As String = ""   'エディタの入力値を設定する変数
        Dim NumValue As Decimal = 0    'エディタの入力値を設定する変数
        Dim selectValue As String = "" 'エディタの選択値を設定する変数
        Dim dnDisplay As String = ""       '電区名称

        Dim fld_Value As String    '項目の現在値
        Dim fld_ug As Boolean = False

        Dim DenkuIdx As Integer

        Try

            If m_curEditor Is Nothing Then
                Exit Try
            End If

            ' Setting ActiveControl to btnF12 takes focus off the editor, so WinForms raises its
            ' focus-leaving events. Focus is then put back on the editor, or moved to
            ' PI_NewFocusCtl when the caller supplies one.
            Me.ActiveControl = btnF12

            If PI_NewFocusCtl Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            ' FirstRow is the first spread row of the multi-row record that holds the current
            ' cell. For example, with DanSuu 3 and m_curRow 7, FirstRow is 7 - 1 = 6, so rows 6 to
            ' 8 form the record. Every field below is addressed as FirstRow + .Dan.
            FirstRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            'カレントエディタのタグ値(項目Idx)を取得
            If IsNumeric((m_curEditor.Tag)) = True Then
                m_curEditorIdx = CInt(m_curEditor.Tag)
            End If

            'タグが取得できない場合は処理を終了する
            If m_curEditorIdx = -1 Then
                errMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Try
            End If

            'エディタの入力値を一時変数へ設定
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        modified = .Modified
                        TextValue = .Text
                    End With

                Case "Ctl_GcColorNum"
                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        modified = .Modified
                        NumValue = .Value.Value
                    End With

                Case "Ctl_GcColorDate"
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        modified = .Modified
                        ' An empty date editor leaves TextValue as "", which is what gets written
                        ' to the cell.
                        If .Value Is Nothing = False Then
                            TextValue = Trim(.Text)
                        End If
                    End With

                Case "Ctl_GcColorCombo"
                    With DirectCast(m_curEditor, Ctl_GcColorCombo)
                        modified = .Modified
                        ' A list-style combo yields the selected item's Tag as the code and its
                        ' Text as the display name; with nothing selected (SelectedIndex -1) both
                        ' stay "". An editable combo yields its trimmed text instead.
                        If DirectCast(m_curEditor, Ctl_GcColorCombo).DropDownStyle = ComboBoxStyle.DropDownList Then
                            If .SelectedIndex >= 0 Then
                                selectValue = CStr(.SelectedItem.Tag)
                                dnDisplay = .SelectedItem.Text
                            End If
                        Else

                            TextValue = Trim(.Text)
                        End If
                    End With

                Case "Button"
                    With DirectCast(m_curEditor, Button)
                        ' A Button editor always counts as modified, so its text is written back
                        ' every time.
                        modified = True
                        TextValue = Trim(.Text)
                    End With
            End Select

            ' An untouched editor causes no cell write, no recalculation handler and no change to
            ' the update button.
            If modified = False Then Exit Try

            '現在の電区マスタ情報を取得
            With m_SpdInfo.Fld(32)
                ' The denku code of the record is read from field 32 before the field-specific
                ' handling below.
                fld_Value = SpdComm.GetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu)
            End With
            DenkuIdx = FK07_GetDenkuIdx(m_DenkuMit, fld_Value)

            Select Case m_curEditorIdx

                Case 2 '電区
                    With m_SpdInfo.Fld(32) '電区番号

                        ' fld_ug is passed to each SetCellValue call and checked afterwards; the
                        ' follow-up handlers and the update button step run only when it comes
                        ' back True.
                        SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, selectValue, fld_ug)

                        If fld_ug = True Then
                            With m_SpdInfo.Fld(2) '電区名称も更新します
                                ' The literal False is passed here so that fld_ug keeps the
                                ' outcome of the code write, not the name write.
                                SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, dnDisplay, False)
                            End With
                            SpdInput_On_Denku(FirstRow, True)
                        End If
                    End With

                Case 4 '品コード

                    ' Blanking the item code also clears the cached item record.
                    If TextValue = "" Then

                        m_MeisaiInput_Hin.Initialize()

                    Else

                        ' A search runs only when the code differs from the cached HIN_CD, so
                        ' re-entering the same code reuses the cached record. A return of 0 means
                        ' the code was found, and the result is copied from FK02.gusrFK02_Hin.
                        If TextValue <> m_MeisaiInput_Hin.HIN_CD Then

                            '検索
                            If FK02_Search_Hin(TextValue, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0) = 0 Then
                                m_MeisaiInput_Hin = FK02.gusrFK02_Hin

                            Else
                                ' When the code is not found, the editor is blanked and marked
                                ' unmodified, the cache is cleared, and "" is written to the cell
                                ' below.
                                With DirectCast(m_curEditor, Ctl_GcColorText)
                                    .Text = ""
                                    .Modified = False
                                End With

                                m_MeisaiInput_Hin.Initialize()
                                TextValue = ""
                            End If

                        End If

                    End If

                    With m_SpdInfo.Fld(4) '品コード
                        SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, TextValue, fld_ug)
                    End With

                    If fld_ug = True Then
                        ' An empty code takes the clear path, and any other code fills the
                        ' record's dependent fields from m_MeisaiInput_Hin.
                        If TextValue = "" Then
                            SpdInput_On_HinCd_Clear(FirstRow, True)
                        Else
                            SpdInput_On_HinCd_Input(FirstRow, m_MeisaiInput_Hin, True)
                        End If

                        ' DoEvents lets pending window messages run after the dependent fields
                        ' have been filled.
                        Application.DoEvents()
                    End If

                Case 27    '倉庫コード

                    ' The warehouse lookup runs only when the cached SOUKO_CD is blank. It
                    ' searches by the trimmed text of txtEditorStr_Cd, and the code, name and
                    ' JIGYOU_CD are then copied from FK02.gusrFK02_Souko.
                    If m_MeisaiInput_Souko.SOUKO_CD.Trim = "" Then
                        Call FK02_Search_Souko(txtEditorStr_Cd.Text.Trim, False, FK02.FK02Siyokbn.SiyoAll, "", -1)

                        m_MeisaiInput_Souko.SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD
                        m_MeisaiInput_Souko.SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM
                        m_MeisaiInput_Souko.Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD
                    End If
                    '倉庫コード
                    With m_SpdInfo.Fld(27)
                        SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, m_MeisaiInput_Souko.SOUKO_CD, fld_ug)
                    End With
                    ' The warehouse name (field 28) and field 33 are written only when the code
                    ' cell actually changed.
                    If fld_ug = True Then
                        '倉庫名称
                        With m_SpdInfo.Fld(28)
                            SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, m_MeisaiInput_Souko.SOUKO_RM, False)
                        End With
                        With m_SpdInfo.Fld(33)
                            SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, m_MeisaiInput_Souko.Souko_JIGYOU_CD, False)

                        End With
                        SpdInput_On_Souko(FirstRow, True)
                    End If
                ' Fields 9 and 10 share the same recalculation handler, and each value is written
                ' to the editor's own field.
                Case 9, 10 '見積数量,数量
                    With m_SpdInfo.Fld(m_curEditorIdx)
                        SpdComm.SetCellValue_Decimal(spd1_Main, FirstRow + .Dan, .Retu, NumValue, fld_ug)
                    End With
                    If fld_ug = True Then
                        SpdInput_On_IriSur_CaseSur(FirstRow, True)
                    End If


                ' The item record is fetched again from this record's item code before writing, so
                ' the handler receives this row's item rather than whatever the cache held.
                Case 7 '品名表示
                    With m_SpdInfo.Fld(4) '品コード
                        Dim hinCode As String = SpdComm.GetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu)
                        FK02_Search_Hin(hinCode, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                    End With
                    With m_SpdInfo.Fld(7)

                        SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, TextValue, fld_ug)
                    End With
                    If fld_ug = True Then
                        SpdInput_On_GTankaFl(FirstRow, m_MeisaiInput_Hin, True)
                    End If
                ' Field 8 is handled the same way as field 7 but calls SpdInput_On_TankaFl with an
                ' extra True argument.
                Case 8 '商品名
                    With m_SpdInfo.Fld(4) '品コード
                        Dim hinCode As String = SpdComm.GetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu)
                        FK02_Search_Hin(hinCode, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                    End With
                    With m_SpdInfo.Fld(8)

                        SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, TextValue, fld_ug)
                    End With
                    If fld_ug = True Then
                        SpdInput_On_TankaFl(FirstRow, m_MeisaiInput_Hin, True, True)
                    End If
                ' Weight, quantity and each price or amount field (cases 12 to 20) trigger their
                ' own recalculation handler only when the cell changed.
                Case 12 '重量
                    With m_SpdInfo.Fld(m_curEditorIdx)
                        SpdComm.SetCellValue_Decimal(spd1_Main, FirstRow + .Dan, .Retu, NumValue, fld_ug)
                    End With
                    If fld_ug = True Then
                        SpdInput_On_Jur(FirstRow, True)
                    End If


                Case 11   '数量

                    With m_SpdInfo.Fld(m_curEditorIdx)
                        SpdComm.SetCellValue_Decimal(spd1_Main, FirstRow + .Dan, .Retu, NumValue, fld_ug)
                    End With
                    If fld_ug = True Then
                        SpdInput_On_Sur(FirstRow, True)
                    End If


                Case 14    '単位
                    ' The unit text is cut by Com06_StrCut with a limit of 4 and trimmed; no
                    ' recalculation follows.
                    TextValue = Com06_StrCut(TextValue, 4, "L", False).Trim
                    With m_SpdInfo.Fld(m_curEditorIdx)
                        SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, TextValue, fld_ug)
                    End With

                Case 17  '原単価
                    With m_SpdInfo.Fld(m_curEditorIdx)
                        SpdComm.SetCellValue_Decimal(spd1_Main, FirstRow + .Dan, .Retu, NumValue, fld_ug)
                    End With

                    If fld_ug = True Then
                        SpdInput_On_GenTanka(FirstRow, True)
                    End If
                Case 18  '原価
                    With m_SpdInfo.Fld(m_curEditorIdx)
                        SpdComm.SetCellValue_Decimal(spd1_Main, FirstRow + .Dan, .Retu, NumValue, fld_ug)
                    End With

                    If fld_ug = True Then
                        SpdInput_On_Genka(FirstRow, True)
                    End If
                Case 19  '単価
                    With m_SpdInfo.Fld(m_curEditorIdx)
                        SpdComm.SetCellValue_Decimal(spd1_Main, FirstRow + .Dan, .Retu, NumValue, fld_ug)
                    End With

                    If fld_ug = True Then
                        SpdInput_On_Tanka(FirstRow, True)
                    End If
                Case 20 '金額
                    With m_SpdInfo.Fld(m_curEditorIdx)
                        SpdComm.SetCellValue_Decimal(spd1_Main, FirstRow + .Dan, .Retu, NumValue, fld_ug)
                    End With

                    If fld_ug = True Then
                        SpdInput_On_Kin(FirstRow, True)
                    End If
                Case 15  '外貨単価
                    With m_SpdInfo.Fld(m_curEditorIdx)
                        SpdComm.SetCellValue_Decimal(spd1_Main, FirstRow + .Dan, .Retu, NumValue, fld_ug)
                    End With

                    If fld_ug = True Then
                        SpdInput_On_GaiTanka(FirstRow, True)
                    End If

                Case 16 '外貨金額
                    With m_SpdInfo.Fld(m_curEditorIdx)
                        SpdComm.SetCellValue_Decimal(spd1_Main, FirstRow + .Dan, .Retu, NumValue, fld_ug)
                    End With

                    If fld_ug = True Then
                        SpdInput_On_GaiKin(FirstRow, True)
                    End If

                Case 24 '課税区分
                    ' The selected tax code goes to field 34 and its display text to field 24,
                    ' mirroring how EditorUpdateFromCell reads field 34.
                    With m_SpdInfo.Fld(34)
                        SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, selectValue, fld_ug)
                    End With

                    If fld_ug = True Then
                        With m_SpdInfo.Fld(24)

                            SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, dnDisplay, False)
                        End With
                        SpdInput_On_Kazei(FirstRow, True)
                    End If

                ' Fields 5 and 6 are written as entered with no handler, but a change still
                ' enables the update button at the end.
                Case 5, 6 '摘要
                    With m_SpdInfo.Fld(m_curEditorIdx)
                        SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, TextValue, fld_ug)
                    End With
                Case 21 'パネル
                    ' Field 21 takes multi-line text and splits it across two cells, cutting each
                    ' part to 20 with Com06_StrCut.
                    Dim showPanel_Str As String = ""
                    Dim showPanel2_Str As String = ""
                    If TextValue <> "" Then
                        Dim textList As New List(Of String)
                        '改行コードを<CR>に統一して行に分割します
                        For Each targetString As String In
                            New System.IO.StringReader(TextValue).ReadToEnd().Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Split(CChar(vbCr))
                            ' Line breaks are turned into CR before splitting, so "A" CRLF "B" LF
                            ' "C" becomes A, B and C. Split always returns at least one element.
                            textList.Add(targetString)
                        Next
                        ' A count of one means the text has a single line, which goes to the first
                        ' cell only; field 22 is left as it was.
                        If textList.Count - 1 = 0 Then
                            '1行の場合は「連絡先」
                            showPanel_Str = Com06_StrCut(textList.Item(0).Trim, 20, "L", False).Trim
                            With m_SpdInfo.Fld(C_HD_PANEL_HEIGHT)
                                SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, showPanel_Str, fld_ug)
                            End With
                        Else

                            ' The first line goes to the first cell and the second line to field
                            ' 22. Any further lines end the loop and are dropped, so A, B, C
                            ' stores A and B only.
                            For i As Integer = 0 To textList.Count - 1
                                Select Case i
                                    Case 0
                                        showPanel_Str = Com06_StrCut(textList.Item(i).Trim, 20, "L", False).Trim
                                        With m_SpdInfo.Fld(C_HD_PANEL_HEIGHT)
                                            SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, showPanel_Str, fld_ug)
                                        End With
                                    Case 1
                                        showPanel2_Str = Com06_StrCut(textList.Item(i).Trim, 20, "L", False).Trim
                                        With m_SpdInfo.Fld(22)
                                            SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, showPanel2_Str, fld_ug)
                                        End With
                                    Case Else
                                        Exit For
                                End Select

                            Next
                        End If
                    Else
                        ' Clearing the editor blanks only the first cell; field 22 keeps its
                        ' value.
                        showPanel_Str = ""
                        With m_SpdInfo.Fld(C_HD_PANEL_HEIGHT)
                            SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, showPanel_Str, fld_ug)
                        End With
                    End If

                Case 22
                    ' Field 22 edited directly gets the same 20 cut as the second line of field
                    ' 21.
                    TextValue = Com06_StrCut(TextValue, 20, "L", False).Trim
                    With m_SpdInfo.Fld(m_curEditorIdx)
                        SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, TextValue, fld_ug)
                    End With

                Case 25    '仕入先コード
                    ' The supplier code follows the item-code pattern: blank clears the cache, a
                    ' changed code triggers a search, and a code that is not found blanks the
                    ' editor and the cell.
                    If TextValue = "" Then

                        m_MeisaiInput_Sirsk.Initialize()

                    Else
                        '入力されたコードが以前と異なる場合
                        If TextValue <> m_MeisaiInput_Sirsk.SIRSK_CD Then
                            ' A return of 0 means the supplier was found, and the result is copied
                            ' from FK02.gusrFK02_Sirsk.
                            If FK02.FK02_Search_Sirsk(TextValue, False, FK02.FK02Siyokbn.SiyoOn, "", 0, 0) = 0 Then
                                m_MeisaiInput_Sirsk = FK02.gusrFK02_Sirsk

                            Else
                                With DirectCast(m_curEditor, Ctl_GcColorText)
                                    .Text = ""
                                    .Modified = False
                                End With

                                m_MeisaiInput_Sirsk.Initialize()
                                TextValue = ""
                            End If
                        End If
                    End If

                    With m_SpdInfo.Fld(25) '仕入先コード
                        SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, TextValue, fld_ug)
                    End With
                    If fld_ug = True Then
                        '仕入先名称
                        With m_SpdInfo.Fld(26)
                            ' The supplier name comes from the cached record, so it is blank after
                            ' a failed search or a blank code.
                            SpdComm.SetCellValue_String(spd1_Main, FirstRow + .Dan, .Retu, m_MeisaiInput_Sirsk.SIRSK_RM, False)
                        End With
                    End If


                ' A Tag index that matches none of the cases above is reported as an error instead
                ' of being written.
                Case Else
                    errMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                    Exit Try
            End Select


            ' The update button is enabled only when the last SetCellValue call reported a change.
            If fld_ug = True Then
                ChangeKosinBtnStateToCanUse()
            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and CellUpdateFromEditor.
            Dim ST As New StackTrace(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & ST.GetFrame(0).GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

#End Region

End Class
