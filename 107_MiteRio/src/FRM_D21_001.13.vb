' Handles cell editing on the multi-row detail spread of this form: a floating editor control sits
' over the active cell, and its value is copied into the underlying spread cells.
' CellUpdateFromEditor reads the value for the editor type, writes it to the field named by the
' editor's Tag, then runs that field's follow-up routine. FncItiranKeyDown turns Enter, arrow keys
' and Ctrl+I/U/D into that commit step, cursor movement between editable cells, or row menu
' commands. ProcessDialogKey sends Tab from an editor to the control after the spread.
' m_curEditor, m_curRow, m_curCol and m_SpdInfo are shared by all of these methods.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001


    '/////////////////////////////////////////////////////////////////////////////
    '// デクラレーション
    '/////////////////////////////////////////////////////////////////////////////
    'デフォルト得意先欄更新時に処理する配列添字
    '明細部入力項目

    '/////////////////////////////////////////////////////////////////////////////
    ' ''' <summary>
    ' ''' Editor の内容をスプレッドセルに設定する
    ' ''' </summary>
    ' ''' <param name="PI_NewFocusCtl">
    ' ''' この関数終了後にフォーカスをセットする先のコントロール。
    ' ''' 省略された場合は m_curEditor に移る。
    ' ''' </param>
    ' ''' <remarks></remarks>
    '/////////////////////////////////////////////////////////////////////////////
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)
        ' Focus is first moved to btnF12 and then to the target control. The editor loses focus,
        ' so its typed value is committed before Modified, Text and Value are read, and focus
        ' still ends on the editor or on PI_NewFocusCtl.
        Const FCNAME As String = "CellUpdateFromEditor"
        Dim rStr As String = ""
        Dim wColIdx As Integer = -1
        Dim R As Integer
        Dim wModify As Boolean = False
        Dim wStrVal As String = ""
        Dim wSngVal As Decimal
        Dim wCode As String = ""
        Dim wText As String = ""
        Dim wTimeStamp As String
        Dim wSet As Boolean = False
        Try
            If m_curEditor Is Nothing Then Exit Sub

            '入力されたValueを最終確定させるため、強制的にフォーカスを移動させる
            Me.ActiveControl = btnF12        'ダミーでフォーカスを移す

            ' When no target is passed, focus returns to the same editor, so the user stays in the
            ' cell that was just committed.
            If PI_NewFocusCtl Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            '現在アクティブ行の一番上の段を取得
            R = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' The editor's Tag holds the fldId index of the field it edits. A Tag that is not
            ' numeric leaves wColIdx at -1.
            If IsNumeric(m_curEditor.Tag) Then
                wColIdx = CInt(m_curEditor.Tag)
            End If
            ' Exit Sub inside Try still runs the Finally block, so the non-empty rStr is shown as
            ' a warning before the method returns.
            If wColIdx = -1 Then
                rStr = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbNewLine & _
                        "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Sub
            End If

            '対象エディター毎に、項目に設定されている値を取ります
            Select Case TypeName(m_curEditor)
                ' Only one of three holders is filled, depending on the editor type: wStrVal
                ' (text), wSngVal (number), or the pair wCode/wText (list combo). The field
                ' branches below read only the holder that matches their editor.
                Case "Ctl_GcColorText"
                    Dim csr As Ctl_GcColorText = DirectCast(m_curEditor, Ctl_GcColorText)
                    wModify = csr.Modified
                    wStrVal = csr.Text

                Case "Ctl_GcColorNum"
                    Dim csr As Ctl_GcColorNum = DirectCast(m_curEditor, Ctl_GcColorNum)
                    wModify = csr.Modified
                    wSngVal = CDec(csr.Value)

                ' An empty date leaves wStrVal as "", so the date cell is written blank.
                Case "Ctl_GcColorDate"
                    Dim csr As Ctl_GcColorDate = DirectCast(m_curEditor, Ctl_GcColorDate)
                    wModify = csr.Modified
                    If csr.Value.HasValue Then
                        wStrVal = Trim(csr.Text)
                    End If

                ' A DropDownList combo gives a code from the item's Tag and a display text, which
                ' are written to a code cell and a name cell. An editable combo gives free text.
                Case "Ctl_GcColorCombo"
                    Dim csr As Ctl_GcColorCombo = DirectCast(m_curEditor, Ctl_GcColorCombo)
                    wModify = csr.Modified
                    If csr.DropDownStyle = ComboBoxStyle.DropDownList Then
                        Dim idx As Integer
                        idx = csr.SelectedIndex
                        wCode = CType(csr.SelectedItem.Tag, String)
                        wText = csr.SelectedItem.Text
                    Else
                        wStrVal = Trim(csr.Text)
                    End If

            End Select

            '/////////////////////////////////////////////////////////////////////////////
            '前提チェック
            '/////////////////////////////////////////////////////////////////////////////
            If wModify = False Then Exit Sub


            '行タイムスタンプを取得する
            wTimeStamp = SpdComm.GetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu)
            ' The row's time stamp is read from the DENKU_CD cell of the same logical row and
            ' passed with m_DenkuHtu to FK07_GetDenkuIdx before any field is written.
            FK07.FK07_GetDenkuIdx(m_DenkuHtu, wTimeStamp)

            ' Each branch passes wSet to the SpdComm setter and reads it back. Dependent cells and
            ' the field's SpdInput_On_* routine run only when the setter reports that it wrote the
            ' cell.
            Select Case wColIdx
                ' The code is written to DENKU_CD. Only if that write happens is the name written
                ' to DENKU_RM and SpdInput_On_Denku run for the row.
                Case fldId.DENKU_RM
                    SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu, wCode, wSet)
                    If wSet Then
                        SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.DENKU_RM).Dan, m_SpdInfo.Fld(fldId.DENKU_RM).Retu, wText, False)
                        SpdInput_On_Denku(R, True)
                    End If

                Case fldId.NYUUKA_RM
                    SpdComm.SetCellValue_Integer(spd1_Main, R + m_SpdInfo.Fld(42).Dan, m_SpdInfo.Fld(42).Retu, wCode, wSet)
                    If wSet Then
                        SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.NYUUKA_RM).Dan, m_SpdInfo.Fld(fldId.NYUUKA_RM).Retu, wText, False)
                    End If

                ' Item code has three cases. A blank entry resets the cached item. A code equal to
                ' the cached HIN_CD keeps the cache without a new lookup. Any other code is
                ' searched with FK02_Search_Hin, where 0 means found.
                Case fldId.HIN_CD
                    If wStrVal = "" Then
                        m_MeisaiInput_Hin.Initialize()
                    Else
                        If wStrVal = m_MeisaiInput_Hin.HIN_CD Then
                        Else
                            ' When the lookup does not return 0, the editor text is cleared and
                            ' Modified is reset, so the same entry is not committed again. The
                            ' item cell is then written blank.
                            If FK02.FK02_Search_Hin(wStrVal, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0) = 0 Then
                                m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                            Else
                                '該当品番が無いので、エディターをクリア
                                Dim ctl2 As Ctl_GcColorText = DirectCast(m_curEditor, Ctl_GcColorText)
                                ctl2.Text = ""
                                ctl2.Modified = False
                                m_MeisaiInput_Hin.Initialize()
                                wStrVal = ""
                            End If
                        End If
                    End If
                    ' After a write, either the clear routine or the input routine fills the row's
                    ' dependent cells. DoEvents then lets pending UI messages run before the
                    ' method continues.
                    SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(wColIdx).Dan, m_SpdInfo.Fld(wColIdx).Retu, wStrVal, wSet)
                    If wSet Then
                        If wStrVal = "" Then
                            SpdInput_On_HinCd_Clear(R, True)
                        Else
                            SpdInput_On_HinCd_Input(R, m_MeisaiInput_Hin, True)
                        End If
                        System.Windows.Forms.Application.DoEvents()
                    End If

                ' The warehouse is looked up only while the cached SOUKO_CD is blank. The lookup
                ' takes its code from txtEditorStr_Cd, not from wStrVal. The code, name and
                ' business code are copied from FK02.gusrFK02_Souko.
                Case fldId.SOUKO_CD
                    If m_MeisaiInput_Souko.SOUKO_CD.Trim = "" Then
                        FK02.FK02_Search_Souko(Me.txtEditorStr_Cd.Text.Trim, False, FK02.FK02Siyokbn.SiyoAll, "", -1)
                        With m_MeisaiInput_Souko
                            .SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD.Trim
                            .SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM.Trim
                            .Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD.Trim
                        End With
                    End If

                    ' The code cell is written first. The name and business-code cells are filled
                    ' only when that write succeeds.
                    SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(wColIdx).Dan, m_SpdInfo.Fld(wColIdx).Retu, m_MeisaiInput_Souko.SOUKO_CD, wSet)
                    If wSet Then
                        SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan, m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, m_MeisaiInput_Souko.SOUKO_RM, False)
                        SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).Dan, m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).Retu, m_MeisaiInput_Souko.Souko_JIGYOU_CD, False)
                    End If

                Case fldId.NOUKI_YMD
                    SpdComm.SetCellValue_Date(spd1_Main, R + m_SpdInfo.Fld(wColIdx).Dan, m_SpdInfo.Fld(wColIdx).Retu, wStrVal, wSet)
                    If wSet Then
                        SpdInput_On_MeiNoukiYmd(R, True)
                    End If

                Case fldId.G_TANKA_FL
                    SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(wColIdx).Dan, m_SpdInfo.Fld(wColIdx).Retu, wStrVal, wSet)
                    If wSet Then
                        SpdInput_On_GTankaFl(R, True, True)
                    End If
                ' Both fields run the same follow-up routine, so an edit to either one triggers
                ' the same recalculation of the row.
                Case fldId.IRI_SUR, fldId.CASE_SUR
                    SpdComm.SetCellValue_Decimal(spd1_Main, R + m_SpdInfo.Fld(wColIdx).Dan, m_SpdInfo.Fld(wColIdx).Retu, wSngVal, wSet)
                    If wSet Then
                        SpdInput_On_IriSur_CaseSur(R, True, True)
                    End If

                '参照コードが手入力される要素セルが対象
                Case fldId.JUR
                    SpdComm.SetCellValue_Decimal(spd1_Main, R + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu, wSngVal, wSet)
                    If wSet Then
                        SpdInput_On_Jur(R, True)
                    End If
                Case fldId.SUR
                    SpdComm.SetCellValue_Decimal(spd1_Main, R + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu, wSngVal, wSet)
                    If wSet Then
                        SpdInput_On_Sur(R, True)
                    End If
                ' The unit name is passed through Com06_StrCut with a limit of 4 and then trimmed.
                ' This field has no follow-up routine.
                Case fldId.TANI_NM
                    wStrVal = Com06.Com06_StrCut(wStrVal, 4, "L", False) : wStrVal = wStrVal.Trim
                    SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.TANI_NM).Dan, m_SpdInfo.Fld(fldId.TANI_NM).Retu, wStrVal, wSet)
                Case fldId.TANKA
                    SpdComm.SetCellValue_Decimal(spd1_Main, R + m_SpdInfo.Fld(wColIdx).Dan, m_SpdInfo.Fld(wColIdx).Retu, wSngVal, wSet)
                    If wSet Then
                        SpdInput_On_Tanka(R, True)
                    End If
                Case fldId.KIN
                    SpdComm.SetCellValue_Decimal(spd1_Main, R + m_SpdInfo.Fld(wColIdx).Dan, m_SpdInfo.Fld(wColIdx).Retu, wSngVal, wSet)
                    If wSet Then
                        SpdInput_On_Kin(R, True)
                    End If
                Case fldId.GAI_TANKA
                    SpdComm.SetCellValue_Decimal(spd1_Main, R + m_SpdInfo.Fld(wColIdx).Dan, m_SpdInfo.Fld(wColIdx).Retu, wSngVal, wSet)
                    If wSet Then
                        SpdInput_On_GaiTanka(R, True)
                    End If
                Case fldId.GAI_KIN
                    SpdComm.SetCellValue_Decimal(spd1_Main, R + m_SpdInfo.Fld(wColIdx).Dan, m_SpdInfo.Fld(wColIdx).Retu, wSngVal, wSet)
                    If wSet Then
                        SpdInput_On_GaiKin(R, True)
                    End If

                ' The editor's value is not used here. All four order-link cells (data no, order
                ' no, detail seq, line no) are copied from m_MeisaiInput_JLineNo. wSet is forced
                ' True so the update button is still enabled below.
                Case fldId.JYU_NO
                    SpdComm.SetCellValue_Integer(spd1_Main, R + m_SpdInfo.Fld(fldId.JDATA_NO).Dan, m_SpdInfo.Fld(fldId.JDATA_NO).Retu, m_MeisaiInput_JLineNo.JDATA_NO, False)
                    SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.JYU_NO).Dan, m_SpdInfo.Fld(fldId.JYU_NO).Retu, m_MeisaiInput_JLineNo.JYU_NO, False)
                    SpdComm.SetCellValue_Integer(spd1_Main, R + m_SpdInfo.Fld(fldId.JMEI_SEQ).Dan, m_SpdInfo.Fld(fldId.JMEI_SEQ).Retu, m_MeisaiInput_JLineNo.JMEI_SEQ, False)
                    SpdComm.SetCellValue_Integer(spd1_Main, R + m_SpdInfo.Fld(fldId.JLINE_NO).Dan, m_SpdInfo.Fld(fldId.JLINE_NO).Retu, m_MeisaiInput_JLineNo.LINE_NO, False)
                    wSet = True

                ' Works the same way as the DENKU_RM branch: the code goes to KAZEI_CD, and the
                ' name and SpdInput_On_Kazei follow only after a successful write.
                Case fldId.KAZEI_RM
                    SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.KAZEI_CD).Dan, m_SpdInfo.Fld(fldId.KAZEI_CD).Retu, wCode, wSet)
                    If wSet Then
                        SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan, m_SpdInfo.Fld(fldId.KAZEI_RM).Retu, wText, False)
                        SpdInput_On_Kazei(R, True)
                    End If

                ' Plain text fields with no dependent cells and no follow-up routine.
                Case fldId.HIN_NM1, fldId.KIKAKU
                    SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(wColIdx).Dan, m_SpdInfo.Fld(wColIdx).Retu, wStrVal, wSet)

                Case fldId.BIKOU
                    ' A memo is split on any line-break style. The first line goes to the BIKOU
                    ' field and the second to the field at index BIKOU + 1. Each line is trimmed
                    ' and passed through Com06_StrCut with a limit of 20.
                    Dim wBikou10 As String = ""
                    Dim wBikou11 As String = ""

                    If wStrVal <> "" Then
                        Dim bikouList As New System.Collections.Generic.List(Of String)
                        ' CRLF and LF are both turned into CR before splitting. For example, "a" &
                        ' vbCrLf & "b" & vbLf & "c" gives three entries: "a", "b" and "c".
                        For Each bikou As String In New System.IO.StringReader(wStrVal).ReadToEnd().Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Split(vbCr)
                            bikouList.Add(bikou)
                        Next

                        '改行の有無を確認
                        If bikouList.Count() - 1 = 0 Then   '改行なし（row数0）
                            '改行がない場合は10列目のみに文字列を表示する
                            wBikou10 = Com06.Com06_StrCut(bikouList(0).Trim, 20, "L", False).Trim
                            ' With a single line, only the first memo cell is written. The BIKOU +
                            ' 1 cell keeps whatever it already held.
                            SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.BIKOU).Dan, m_SpdInfo.Fld(fldId.BIKOU).Retu, wBikou10, wSet)
                        Else                                '改行あり
                            '改行がある場合、最大2行目までのみ表示可能とする
                            For i As Integer = 0 To bikouList.Count() - 1
                                ' With more than two lines, the loop still runs over every line,
                                ' but only indexes 0 and 1 write anything. Lines from the third on
                                ' are dropped.
                                Select Case i
                                    Case 0  '1行目
                                        wBikou10 = Com06.Com06_StrCut(bikouList(i).Trim, 20, "L", False).Trim
                                        SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.BIKOU).Dan, m_SpdInfo.Fld(fldId.BIKOU).Retu, wBikou10, wSet)
                                    Case 1  '2行目
                                        wBikou11 = Com06.Com06_StrCut(bikouList(i).Trim, 20, "L", False).Trim
                                        SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.BIKOU + 1).Dan, m_SpdInfo.Fld(fldId.BIKOU + 1).Retu, wBikou11, wSet)
                                End Select
                            Next
                        End If

                    Else
                        ' An empty memo clears only the first memo cell.
                        wBikou10 = ""
                        SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.BIKOU).Dan, m_SpdInfo.Fld(fldId.BIKOU).Retu, wBikou10, wSet)
                    End If

                ' The second memo has no field of its own. It is written to the field that follows
                ' fldId.BIKOU, the same cell the second line of a multi-line memo goes to.
                Case fldId.BIKOU2
                    wStrVal = Com06.Com06_StrCut(wStrVal, 20, "L", False).Trim
                    SpdComm.SetCellValue_String(spd1_Main, R + m_SpdInfo.Fld(fldId.BIKOU + 1).Dan, m_SpdInfo.Fld(fldId.BIKOU + 1).Retu, wStrVal, wSet)

                ' A Tag naming a field that no branch handles shows the same warning as a
                ' non-numeric Tag. Nothing is written in that case.
                Case Else
                    rStr = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbNewLine & _
                            "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                    Exit Sub
            End Select

            ' The update button is enabled only when at least one cell was actually written by the
            ' branch that ran.
            If wSet Then
                ChangeKosinBtnStateToCanUse()
            End If
        Catch ex As System.Exception
            Dim msg As String
            ' Frame 0 of a new StackTrace is this method, so the message adds the class and method
            ' name to the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0) 'このメソッドのフレーム
            msg = ex.Message & vbNewLine & vbNewLine _
                & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                & sf.GetMethod.Name
            rStr = msg
        Finally
            ' Finally shows any warning, whether it came from the early exits or from the Catch
            ' block.
            If rStr <> "" Then
                MessageBox.Show(rStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '/////////////////////////////////////////////////////////////////////////////
    ' <summary>
    ' 指定された受注データNoと受注明細Seqを持つ行がスプレッド内に存在するかを検索する
    ' </summary>
    ' <param name="PI_JDataNo"></param>
    ' <param name="PI_JMeiSeq"></param>
    ' <param name="PI_JogaiFirstRow">検索対象から除外する行Idx</param>
    ' <returns>
    ' 0 の場合は該当行あり
    ' 15 の場合は該当行なし
    ' -255 の場合は異常終了を示す。
    ' </returns>
    '/////////////////////////////////////////////////////////////////////////////
    Private Function SearchJMeiSeq_In_SpdRows(ByVal PI_JDataNo As Integer, _
                                            ByVal PI_JMeiSeq As Integer, _
                                            ByVal PI_JogaiFirstRow As Integer) As Integer
        ' The search goes through logical rows by stepping DanSuu physical rows at a time, and
        ' compares each row's JDATA_NO and JMEI_SEQ cells with the given pair. PI_JogaiFirstRow
        ' must be the first physical row of a logical row for the skip to match.
        Const FCNAME As String = "SearchJMeiSeq_In_SpdRows"
        ' rtn starts at -255. It becomes 0 on a match and 15 when the loop ends without one. An
        ' exception skips that conversion, so -255 is returned.
        Dim rtn As Integer = -255           'Initialize(異常終了)
        Dim msg As String = ""
        Try

            Dim wR As Integer
            Dim wJDataNo As Integer
            Dim wJMeiSeq As Integer

            Dim wLastRow As Integer
            wLastRow = spd1_Main.RowCount - 1
            ' When rows may be added, the last logical row is the blank entry row and is left out
            ' of the search.
            If m_GamenKyoka.RowAdd = True Then  '// 行が追加可能な場合は、最終行が追加行なので、一つ上を調査
                wLastRow -= m_SpdInfo.DanSuu
            End If

            ' Example: RowCount 10, DanSuu 2 and RowAdd True give wLastRow 9 - 2 = 7. The loop
            ' then visits wR = 0, 2, 4 and 6, which are the first rows of the four data rows.
            For wR = 0 To wLastRow - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu
                If wR = PI_JogaiFirstRow Then GoTo NextLoop

                With m_SpdInfo
                    '行Noを取得
                    wJDataNo = SpdComm.GetCellValue_Integer(spd1_Main, wR + .Fld(fldId.JDATA_NO).Dan, .Fld(fldId.JDATA_NO).Retu)
                    wJMeiSeq = SpdComm.GetCellValue_Integer(spd1_Main, wR + .Fld(fldId.JMEI_SEQ).Dan, .Fld(fldId.JMEI_SEQ).Retu)
                    ' Both values must match. The first match ends the loop.
                    If wJDataNo = PI_JDataNo And wJMeiSeq = PI_JMeiSeq Then
                        rtn = 0
                        Exit For
                    End If
                End With
NextLoop:
            Next

            ' A match leaves rtn at 0. Otherwise the -255 start value is replaced by 15.
            If rtn <> 0 Then
                rtn = 15
            End If

        Catch ex As System.Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0) 'このメソッドのフレーム
            msg = ex.Message & vbNewLine & vbNewLine _
                & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function

    '/////////////////////////////////////////////////////////////////////////////
    ' Editor系コントロール上のTabキーで、スプレッドの次のコントロールへフォーカスを移す
    '/////////////////////////////////////////////////////////////////////////////
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Editor controls are found by name: characters 4 to 9 of the name must read "Editor". For
        ' example, "txtEditorStr_Cd" and "cboEditor_Bikou" both match.
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            ' Returning True consumes the Tab, so the default tab order does not move focus as
            ' well. Focus goes to the control after spd1 instead.
            If keyData = Keys.Tab Then
                Com09.SetFocusToNextControl(Me, spd1, True, True, True)
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function


    ''' <summary>
    ''' Returns e.Handled. True means the key was used here for movement or a menu command, and
    ''' False leaves it to the editor. Each GoTo GoLastChance leaves the Try block, so Finally still
    ''' runs before the return.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Const FCNAME As String = "FncItiranKeyDown"

        Dim msg As String = ""
        Try
            Dim nextRow, nextCol As Integer

            'スプレッドでイベントを判定すると、ラインセレクト関連が引っかかるので
            'イベントデータに記録されているコントロールで
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            Select Case e.KeyCode
                ' Enter commits the editor's value first, then moves to the next editable cell.
                ' The editor is hidden, the active cell is moved and the editor is shown again
                ' only when the search found a different cell.
                Case Keys.Enter
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        CellUpdateFromEditor(Nothing)
                        SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, nextRow, nextCol)
                        If nextRow <> m_curRow Or nextCol <> m_curCol Then
                            '入力フィールドに新しい値がセットされている
                            e.Handled = True
                            '比較演算子のロジックを外していたために無駄にカーソルを移動していた
                            HideEditor(True)
                            spd1_Main.SetActiveCell(nextRow, nextCol)
                            ShowEditor(nextRow, nextCol, True, True)
                        End If
                    End If

                Case Keys.Up
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' On the top row, Up does nothing here.
                        If m_curRow = 0 Then GoTo GoLastChance
                        SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, nextRow, nextCol)
                        If nextRow <> m_curRow Or nextCol <> m_curCol Then
                            '入力フィールドに新しい値がセットされている
                            e.Handled = True
                            '比較演算子のロジックを外していたために無駄にカーソルを移動していた
                            HideEditor(True)
                            spd1_Main.SetActiveCell(nextRow, nextCol)
                            ShowEditor(nextRow, nextCol, True, False)
                        End If
                    End If

                Case Keys.Down
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' On the last physical row, Down does nothing here.
                        If m_curRow = spd1_Main.RowCount - 1 Then GoTo GoLastChance
                        SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, nextRow, nextCol)
                        If nextRow <> m_curRow Or nextCol <> m_curCol Then
                            '入力フィールドに新しい値がセットされている
                            e.Handled = True
                            '比較演算子のロジックを外していたために無駄にカーソルを移動していた
                            HideEditor(True)
                            spd1_Main.SetActiveCell(nextRow, nextCol)
                            ShowEditor(nextRow, nextCol, True, False)
                        End If
                    End If

                ' Left moves to another cell only when the caret can go no further left. If the
                ' editor is read-only or the caret is at position 0 with no selection, the cell
                ' changes. Otherwise the key is returned unhandled so the editor moves its caret.
                Case Keys.Left
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = 0 Then GoTo GoLastChance
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim editorCustom As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If editorCustom.ReadOnly OrElse (editorCustom.SelectionStart = 0 And editorCustom.SelectionLength = 0) Then
                            Else
                                GoTo GoLastChance
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            Dim editorCustom As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            ' A read-only number editor always lets Left change cells.
                            If editorCustom.ReadOnly = False Then
                                If editorCustom.SelectionStart = 0 And editorCustom.SelectionLength = 0 Then
                                Else
                                    GoTo GoLastChance
                                End If
                            End If
                        End If
                        SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, nextRow, nextCol)
                        If nextRow <> m_curRow Or nextCol <> m_curCol Then
                            '入力フィールドに新しい値がセットされている
                            e.Handled = True
                            '比較演算子のロジックを外していたために無駄にカーソルを移動していた
                            HideEditor(True)
                            spd1_Main.SetActiveCell(nextRow, nextCol)
                            ShowEditor(nextRow, nextCol, True, False)
                        End If
                    End If

                Case Keys.Right
                    '右矢印キーの場合には、入力フィールドにカーソルがら移動中じゃないかを確認する機能を追加しました。
                    'これにより、入力フィールドの項目を入力中の右矢印キーも、一覧項目の任意の項目にカーソルを移動する際にも、
                    '期待した動作をするようにしました。
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' On the last displayed column, Right does nothing here. As with Left, the
                        ' cell changes only when the editor is read-only or the caret is at the
                        ' end of the text with no selection.
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then GoTo GoLastChance

                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim editorCustom As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If editorCustom.ReadOnly OrElse (editorCustom.SelectionStart = editorCustom.Text.Length And editorCustom.SelectionLength = 0) Then
                            Else
                                GoTo GoLastChance
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim editorCustom As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If editorCustom.ReadOnly OrElse (editorCustom.SelectionStart = editorCustom.Text.Length And editorCustom.SelectionLength = 0) Then
                            Else
                                GoTo GoLastChance
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcComboBox Then
                            Dim editorCustom As GrapeCity.Win.Editors.GcComboBox = CType(sender, GrapeCity.Win.Editors.GcComboBox)
                            ' Among combo boxes, only the memo combo checks caret position. Every
                            ' other combo lets Right change cells at once.
                            If editorCustom.Name = "cboEditor_Bikou" Then
                                If (editorCustom.ReadOnly) Then
                                    '編集不可なら次のセルへ移動OK
                                ElseIf (editorCustom.SelectionStart = editorCustom.Text.Length And editorCustom.SelectionLength = 0) Then
                                    'カーソルが末尾なら移動OK
                                Else
                                    '右矢印キーで入力候補の移動を優先する
                                    GoTo GoLastChance
                                End If
                            End If
                        End If

                        ' Right uses the same search-and-redisplay steps as the other arrow keys,
                        ' in the Right direction.
                        SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, nextRow, nextCol)
                        If nextRow <> m_curRow Or nextCol <> m_curCol Then
                            '入力フィールドに新しい値がセットされている
                            e.Handled = True
                            '比較演算子のロジックを外していたために無駄にカーソルを移動していた
                            HideEditor(True)
                            spd1_Main.SetActiveCell(nextRow, nextCol)
                            ShowEditor(nextRow, nextCol, True, False)
                        End If
                    End If

                Case Keys.I 'メニュー機能操作　------------------------------------------------I
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, msg) <> 0 Then GoTo GoLastChance

                        ' The menu handler is called directly only when the refreshed menu item is
                        ' enabled. This keeps the shortcut under the same rules as the menu.
                        If mnuRowIns.Enabled Then
                            mnuRowIns_Click(mnuRowIns, Nothing)
                            GoTo GoLastChance
                        End If
                    End If

                Case Keys.U 'メニュー機能操作　------------------------------------------------U
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, msg) <> 0 Then GoTo GoLastChance

                        If mnuRowUp.Enabled Then
                            mnuRowUp_Click(mnuRowUp, Nothing)
                            GoTo GoLastChance
                        End If
                    End If

                Case Keys.D 'メニュー機能操作　------------------------------------------------D
                    ' Ctrl+D follows the same steps and runs the row-down command when it is
                    ' enabled.
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, msg) <> 0 Then GoTo GoLastChance

                        If mnuRowDown.Enabled Then
                            mnuRowDown_Click(mnuRowUp, Nothing)
                            GoTo GoLastChance
                        End If
                    End If
            End Select


        Catch ex As System.Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0) 'このメソッドのフレーム
            msg = ex.Message & vbNewLine & vbNewLine _
                & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                & sf.GetMethod.Name
        Finally
            ' Finally shows messages from ChangeMenuEnabled as well as from exceptions.
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
GoLastChance:
        ' Every path, including early exits, ends here and returns whether the key was consumed.
        Return e.Handled
    End Function

End Class
