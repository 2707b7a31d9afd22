' Lets the user choose how a detail list is exported: the format, which columns, up to three sort
' keys and the target .xlsx path. On Load, ReadSettings fills the FK12 lists of saved conditions
' and the previous-value fields from the database. The chosen format's radio button then drives
' ShowType, which rebuilds every list from that format's column list. m_Loading is raised whenever
' code refills controls, so the radio and condition handlers ignore those events. Saving or
' deleting a condition edits the shared FK12 list first, then rewrites all of that format's
' conditions in one transaction. The output button checks the input, copies the choices into FK12
' fields for the caller and stores the previous values.
Option Explicit On

''' <summary>
''' エクスポート設定。明細表の F9 が出力項目（FK12.gusrFK12_ColEdit / gusrFK12_ColPivt）を作ってから
''' New FRM_FK12_001(PG_ID, 帳票名) で開く。
''' 出力形式（編集加工用 / ピボットテーブル用）、出力する項目、並び順（3 つまで）、出力ファイルを選ぶ。
''' 「出力」で FK12 の gintFK12_ExportType・gusrFK12_ColSelect・gintFK12_SortCol・gstrFK12_SortType・
''' gstrFK12_ExportFileNm を入れ、前回値を WriteMeisaiExpZenkai で保存して DialogResult.OK で閉じる。
''' 項目と並び順は名前を付けて保存できる（C15_UNYO の Exp_Edit{n}_ / Exp_Pivt{n}_ の各キー）。
''' </summary>
Public Class FRM_FK12_001
    Inherits Form

    ''' <summary>
    ''' These values are what gintFK12_ExportType holds, and they are passed as the type to
    ''' DeleteExportJokenFromDB and SaveExportJokenToDB.
    ''' </summary>
    Private Const C_TYPE_EDIT As Integer = 0
    Private Const C_TYPE_PIVT As Integer = 1
    ''' <summary>
    ''' These codes are stored before the comma in each saved sort slot. When reading, any code
    ''' other than "1" is treated as ascending.
    ''' </summary>
    Private Const C_SORT_ASC As String = "0"
    Private Const C_SORT_DESC As String = "1"

    ''' <summary>
    ''' Used as the caption of every message box on this form.
    ''' </summary>
    Private ReadOnly m_Title As String
    ''' <summary>
    ''' True while code fills controls, so rdoType_CheckedChanged and cboJoken_SelectedIndexChanged
    ''' return early. Every fill must set it back to False, or user changes would stop taking
    ''' effect.
    ''' </summary>
    Private m_Loading As Boolean

    Private WithEvents rdoEdit As New RadioButton
    Private WithEvents rdoPivt As New RadioButton
    Private WithEvents cboJoken As New ComboBox
    Private WithEvents btnJokenSave As New Button
    Private WithEvents btnJokenDel As New Button
    Private WithEvents chkCols As New CheckedListBox
    Private WithEvents btnAllOn As New Button
    Private WithEvents btnAllOff As New Button
    ''' <summary>
    ''' Each array holds three sort levels, indexed 0 to 2. Item 0 of each cboSortCol is an empty
    ''' entry meaning "no sort", so Cols(c) sits at item c + 1.
    ''' </summary>
    Private cboSortCol(2) As ComboBox
    Private cboSortType(2) As ComboBox
    Private WithEvents txtFile As New TextBox
    Private WithEvents btnFile As New Button
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New(ByVal PI_PgId As String, ByVal PI_JpnName As String)
        ' The owner id and name are written to FK12 before Load runs. ShowType later uses the name
        ' to build the default file name.
        FK12.gstrFK12_OwnerPgid = PI_PgId
        FK12.gstrFK12_OwnerJpnName = PI_JpnName
        m_Title = PI_JpnName & " エクスポート"

        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Text = m_Title
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(640, 520)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False

        Dim grpType As New GroupBox With {.Text = "出力形式", .Bounds = New Rectangle(10, 8, 620, 48)}
        rdoEdit.Text = "編集加工用"
        rdoEdit.SetBounds(16, 18, 140, 22)
        rdoPivt.Text = "ピボットテーブル用"
        rdoPivt.SetBounds(170, 18, 180, 22)
        grpType.Controls.Add(rdoEdit)
        grpType.Controls.Add(rdoPivt)

        Dim lblJoken As New Label With {.Text = "保存条件", .AutoSize = True, .Location = New Point(12, 70)}
        cboJoken.DropDownStyle = ComboBoxStyle.DropDown
        cboJoken.SetBounds(90, 66, 330, 24)
        btnJokenSave.Text = "条件保存"
        btnJokenSave.SetBounds(430, 64, 95, 28)
        btnJokenDel.Text = "条件削除"
        btnJokenDel.SetBounds(535, 64, 95, 28)

        Dim lblCols As New Label With {.Text = "出力項目", .AutoSize = True, .Location = New Point(12, 102)}
        chkCols.CheckOnClick = True
        chkCols.IntegralHeight = False
        chkCols.SetBounds(10, 120, 300, 340)
        btnAllOn.Text = "全選択"
        btnAllOn.SetBounds(320, 120, 90, 28)
        btnAllOff.Text = "全解除"
        btnAllOff.SetBounds(320, 154, 90, 28)

        Dim grpSort As New GroupBox With {.Text = "並び順", .Bounds = New Rectangle(320, 200, 310, 130)}
        For i As Integer = 0 To 2
            Dim lbl As New Label With {.Text = CStr(i + 1), .AutoSize = True, .Location = New Point(10, 28 + i * 32)}
            cboSortCol(i) = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Bounds = New Rectangle(30, 24 + i * 32, 180, 24)}
            cboSortType(i) = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Bounds = New Rectangle(220, 24 + i * 32, 80, 24)}
            cboSortType(i).Items.AddRange(New Object() {"昇順", "降順"})
            cboSortType(i).SelectedIndex = 0
            grpSort.Controls.Add(lbl)
            grpSort.Controls.Add(cboSortCol(i))
            grpSort.Controls.Add(cboSortType(i))
        Next

        Dim lblFile As New Label With {.Text = "出力ファイル", .AutoSize = True, .Location = New Point(12, 474)}
        txtFile.SetBounds(100, 470, 440, 24)
        btnFile.Text = "参照..."
        btnFile.SetBounds(550, 468, 80, 28)

        btnOk.Text = "出力"
        btnOk.SetBounds(420, 400, 100, 34)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(530, 400, 100, 34)
        ' Because the button carries DialogResult.Cancel, the form closes with Cancel without
        ' needing a click handler.
        btnCancel.DialogResult = DialogResult.Cancel

        Me.Controls.AddRange(New Control() {grpType, lblJoken, cboJoken, btnJokenSave, btnJokenDel, lblCols, chkCols,
                                            btnAllOn, btnAllOff, grpSort, lblFile, txtFile, btnFile, btnOk, btnCancel})
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FRM_FK12_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""

        ' Pivot output is offered only when the pivot column list has at least one entry. This
        ' must be decided before Load picks which radio button to check.
        rdoPivt.Enabled = (FK12.gusrFK12_ColPivt IsNot Nothing AndAlso FK12.gusrFK12_ColPivt.Count > 0)
        ' A read failure only warns the user. The form still opens, with empty condition lists and
        ' -1 indexes, because ReadSettings reset them before reading.
        If ReadSettings(strErrMsg) < 0 Then
            MessageBox.Show(strErrMsg, m_Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' Checking a radio button here does not run ShowType, because m_Loading is set. ShowType
        ' is called once afterwards. If the previous export was pivot but no pivot columns exist,
        ' the form falls back to the edit format.
        m_Loading = True
        If FK12.gintFK12_ExportType = C_TYPE_PIVT AndAlso rdoPivt.Enabled Then
            rdoPivt.Checked = True
        Else
            rdoEdit.Checked = True
        End If
        m_Loading = False
        ShowType()
    End Sub

    ''' <summary>保存条件と前回値を C15_UNYO から読む</summary>
    Private Function ReadSettings(ByRef PO_ErrMsg As String) As Integer
        ' The FK12 values are reset before reading, so a failed or empty read leaves empty lists
        ' and -1, meaning no previous condition.
        FK12.gusrFK12_JokenEdit = New List(Of FK12.gtypExpJoken)
        FK12.gusrFK12_JokenPivt = New List(Of FK12.gtypExpJoken)
        FK12.gstrFK12_ZenkaiFileEdit = ""
        FK12.gstrFK12_ZenkaiFilePivt = ""
        FK12.gstrFK12_ZenkaiJokenEdit = -1
        FK12.gstrFK12_ZenkaiJokenPivt = -1

        Dim ds As New DataSet
        If FK12.ReadMeisaiExpJoken(ds, PO_ErrMsg) < 0 Then Return -255
        ' A result with no tables counts as success and keeps the defaults.
        If ds.Tables.Count = 0 Then Return 0

        ' Exp_Edit{n}_JokenNm / _SelCol / _Sort を番号ごとにまとめる
        Dim edit As New SortedDictionary(Of Integer, FK12.gtypExpJoken)
        Dim pivt As New SortedDictionary(Of Integer, FK12.gtypExpJoken)
        For Each dr As DataRow In ds.Tables(0).Rows
            ' Keys are trimmed before matching. A DBNull value becomes "".
            Dim key As String = Trim(CStr(dr("UNYO_KEY")))
            Dim val As String = If(IsDBNull(dr("UNYO_VAL")), "", CStr(dr("UNYO_VAL")))
            Select Case key
                Case "Exp_Edit_ZenkaiJokenIdx"
                    ' A non-numeric value leaves the index at -1.
                    If IsNumeric(val) Then FK12.gstrFK12_ZenkaiJokenEdit = CInt(val)
                Case "Exp_Pivt_ZenkaiJokenIdx"
                    If IsNumeric(val) Then FK12.gstrFK12_ZenkaiJokenPivt = CInt(val)
                Case "Exp_Edit_ZenkaiFile"
                    FK12.gstrFK12_ZenkaiFileEdit = val
                Case "Exp_Pivt_ZenkaiFile"
                    FK12.gstrFK12_ZenkaiFilePivt = val
                Case Else
                    ' The groups are the format (Edit/Pivt), the condition number and the part
                    ' name. For example, "Exp_Pivt3_SelCol" goes to the pivt dictionary, entry 3,
                    ' field JkColNm. Keys that do not match are skipped.
                    Dim m As System.Text.RegularExpressions.Match =
                        System.Text.RegularExpressions.Regex.Match(key, "^Exp_(Edit|Pivt)(\d+)_(JokenNm|SelCol|Sort)$")
                    If Not m.Success Then Continue For
                    Dim dic As SortedDictionary(Of Integer, FK12.gtypExpJoken) = If(m.Groups(1).Value = "Edit", edit, pivt)
                    Dim no As Integer = CInt(m.Groups(2).Value)
                    Dim jk As FK12.gtypExpJoken
                    If Not dic.TryGetValue(no, jk) Then jk.Initialize()
                    Select Case m.Groups(3).Value
                        Case "JokenNm"
                            jk.JkNm = val
                        Case "SelCol"
                            jk.JkColNm = val
                        Case "Sort"
                            ' A Sort row carries three levels: UNYO_VAL for level 1, BIKOU_1 for
                            ' level 2 and BIKOU_2 for level 3, each as "type,column". For example,
                            ' "1,ABC" gives Sort_Type "1" (descending) and Sort_ColNm "ABC". Only
                            ' the first comma splits the value. A slot with no comma, including an
                            ' empty one, keeps its initialized values.
                            Dim slots() As String = {val, BikouOf(dr, "BIKOU_1"), BikouOf(dr, "BIKOU_2")}
                            For i As Integer = 0 To 2
                                Dim p As Integer = slots(i).IndexOf(","c)
                                If p >= 0 Then
                                    jk.Sort_Type(i) = slots(i).Substring(0, p)
                                    jk.Sort_ColNm(i) = slots(i).Substring(p + 1)
                                End If
                            Next
                    End Select
                    dic(no) = jk
            End Select
        Next
        ' SortedDictionary returns entries in ascending number order, so list positions follow the
        ' stored numbers. Entries without a name are dropped, which means positions can differ
        ' from the stored numbers.
        For Each jk As FK12.gtypExpJoken In edit.Values
            If jk.JkNm <> "" Then FK12.gusrFK12_JokenEdit.Add(jk)
        Next
        For Each jk As FK12.gtypExpJoken In pivt.Values
            If jk.JkNm <> "" Then FK12.gusrFK12_JokenPivt.Add(jk)
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Returns "" for DBNull instead of failing in CStr.
    ''' </summary>
    Private Shared Function BikouOf(ByVal dr As DataRow, ByVal col As String) As String
        If IsDBNull(dr(col)) Then Return ""
        Return CStr(dr(col))
    End Function

    Private ReadOnly Property ExportType As Integer
        Get
            ' When neither radio button is checked, the edit format is used.
            Return If(rdoPivt.Checked, C_TYPE_PIVT, C_TYPE_EDIT)
        End Get
    End Property

    Private ReadOnly Property Cols As List(Of FK12.gtypExpCol)
        Get
            ' If the FK12 list is Nothing, a new empty list is returned on each call. It is only
            ' read here, so nothing is lost.
            Dim l As List(Of FK12.gtypExpCol) = If(ExportType = C_TYPE_PIVT, FK12.gusrFK12_ColPivt, FK12.gusrFK12_ColEdit)
            Return If(l, New List(Of FK12.gtypExpCol))
        End Get
    End Property

    Private ReadOnly Property Jokens As List(Of FK12.gtypExpJoken)
        Get
            ' Returns the FK12 list itself, so Add, RemoveAt and index assignment in the save and
            ' delete handlers change the shared FK12 state directly.
            Return If(ExportType = C_TYPE_PIVT, FK12.gusrFK12_JokenPivt, FK12.gusrFK12_JokenEdit)
        End Get
    End Property

    ''' <summary>出力形式の項目・保存条件・前回ファイルを表示する</summary>
    Private Sub ShowType()
        ' All columns start checked and are listed in Cols order. Later code relies on item i of
        ' chkCols and item i + 1 of cboSortCol both being Cols(i).
        m_Loading = True
        chkCols.Items.Clear()
        For i As Integer = 0 To 2
            cboSortCol(i).Items.Clear()
            cboSortCol(i).Items.Add("")
        Next
        For Each c As FK12.gtypExpCol In Cols
            chkCols.Items.Add(c.JpnColNm, True)
            For i As Integer = 0 To 2
                cboSortCol(i).Items.Add(c.JpnColNm)
            Next
        Next
        For i As Integer = 0 To 2
            cboSortCol(i).SelectedIndex = 0
            cboSortType(i).SelectedIndex = 0
        Next

        cboJoken.Items.Clear()
        cboJoken.Text = ""
        For Each jk As FK12.gtypExpJoken In Jokens
            cboJoken.Items.Add(jk.JkNm)
        Next
        Dim zenkaiIdx As Integer = If(ExportType = C_TYPE_PIVT, FK12.gstrFK12_ZenkaiJokenPivt, FK12.gstrFK12_ZenkaiJokenEdit)
        ' m_Loading is cleared before the previous condition is selected on purpose. The selection
        ' then fires cboJoken_SelectedIndexChanged, which applies that condition's columns and
        ' sort to the screen. An index out of range, such as -1, leaves all columns checked.
        m_Loading = False
        If zenkaiIdx >= 0 AndAlso zenkaiIdx < cboJoken.Items.Count Then cboJoken.SelectedIndex = zenkaiIdx

        Dim zenkaiFile As String = If(ExportType = C_TYPE_PIVT, FK12.gstrFK12_ZenkaiFilePivt, FK12.gstrFK12_ZenkaiFileEdit)
        ' With no previous file for this format, the default is "<owner name>.xlsx" in the user's
        ' Documents folder.
        If zenkaiFile = "" Then
            zenkaiFile = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), FK12.gstrFK12_OwnerJpnName & ".xlsx")
        End If
        txtFile.Text = zenkaiFile
    End Sub

    Private Sub rdoType_CheckedChanged(sender As Object, e As EventArgs) Handles rdoEdit.CheckedChanged, rdoPivt.CheckedChanged
        ' CheckedChanged fires for both buttons, once for the one being unchecked. Only the newly
        ' checked one gets past here, so ShowType runs once per switch.
        If m_Loading OrElse Not CType(sender, RadioButton).Checked Then Exit Sub
        ShowType()
    End Sub

    ''' <summary>保存条件の項目と並び順を画面に入れる</summary>
    Private Sub cboJoken_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboJoken.SelectedIndexChanged
        ' SelectedIndex is -1 while the user types a name that is not in the list, so nothing is
        ' applied.
        If m_Loading OrElse cboJoken.SelectedIndex < 0 Then Exit Sub
        Dim jk As FK12.gtypExpJoken = Jokens(cboJoken.SelectedIndex)
        ' JkColNm is a comma-joined list of SaveColNm values. Checks are set by membership, so
        ' saved names that no longer exist are ignored and columns that were not saved end up
        ' unchecked.
        Dim sel As New List(Of String)(Split(jk.JkColNm, ","))
        For i As Integer = 0 To Cols.Count - 1
            chkCols.SetItemChecked(i, sel.Contains(Cols(i).SaveColNm))
        Next
        For i As Integer = 0 To 2
            cboSortCol(i).SelectedIndex = 0
            For c As Integer = 0 To Cols.Count - 1
                ' The sort column is found by SaveColNm. If no column matches, the level stays at
                ' item 0 (no sort). If several columns match, the last one wins.
                If jk.Sort_ColNm(i) <> "" AndAlso Cols(c).SaveColNm = jk.Sort_ColNm(i) Then cboSortCol(i).SelectedIndex = c + 1
            Next
            cboSortType(i).SelectedIndex = If(jk.Sort_Type(i) = C_SORT_DESC, 1, 0)
        Next
    End Sub

    ''' <summary>画面の項目と並び順を条件にする</summary>
    Private Function JokenFromScreen(ByVal PI_Name As String) As FK12.gtypExpJoken
        Dim jk As New FK12.gtypExpJoken
        jk.Initialize()
        jk.JkNm = PI_Name
        Dim sel As New List(Of String)
        ' Checked positions map straight to Cols because chkCols was filled in Cols order.
        For Each i As Integer In chkCols.CheckedIndices
            sel.Add(Cols(i).SaveColNm)
        Next
        jk.JkColNm = String.Join(",", sel)
        For i As Integer = 0 To 2
            If cboSortCol(i).SelectedIndex > 0 Then
                jk.Sort_ColNm(i) = Cols(cboSortCol(i).SelectedIndex - 1).SaveColNm
                jk.Sort_Type(i) = If(cboSortType(i).SelectedIndex = 1, C_SORT_DESC, C_SORT_ASC)
            End If
        Next
        Return jk
    End Function

    ''' <summary>この出力形式の保存条件をすべて書き直す（番号は 1 から振り直す）</summary>
    Private Function WriteJokens(ByRef PO_ErrMsg As String) As Integer
        ' The delete, all the inserts and the previous-value write share one transaction on
        ' FK01.gcnnMain.
        Dim gcnn = FK01.gcnnMain
        If gcnn.BeginTrans() < 0 Then
            PO_ErrMsg = "トランザクションの開始に失敗しました。"
            Return -255
        End If
        Dim ok As Boolean = False
        Try
            ' All conditions of this format are deleted, then re-inserted as numbers 1, 2 and so
            ' on in list order. Deleting the second of three saves the remaining two as 1 and 2,
            ' so stored numbers match list positions plus one.
            If FK12.DeleteExportJokenFromDB(ExportType, PO_ErrMsg) < 0 Then Return -255
            For i As Integer = 0 To Jokens.Count - 1
                Dim jk As FK12.gtypExpJoken = Jokens(i)
                If FK12.SaveExportJokenToDB(i + 1, ExportType, jk, PO_ErrMsg) < 0 Then Return -255
            Next
            If FK12.WriteMeisaiExpZenkai(PO_ErrMsg) < 0 Then Return -255
            ok = True
        Finally
            If ok Then gcnn.Commit() Else gcnn.RollBack()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' idx is a position in Jokens, with -1 meaning none. The value is stored by
    ''' WriteMeisaiExpZenkai, which runs inside WriteJokens and again on output.
    ''' </summary>
    Private Sub SetZenkaiJoken(ByVal idx As Integer)
        If ExportType = C_TYPE_PIVT Then
            FK12.gstrFK12_ZenkaiJokenPivt = idx
        Else
            FK12.gstrFK12_ZenkaiJokenEdit = idx
        End If
    End Sub

    Private Sub btnJokenSave_Click(sender As Object, e As EventArgs) Handles btnJokenSave.Click
        Dim strErrMsg As String = ""
        Dim nm As String = Trim(cboJoken.Text)
        If nm = "" Then
            MessageBox.Show("条件名を入力してください。", m_Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboJoken.Focus()
            Exit Sub
        End If
        If chkCols.CheckedIndices.Count = 0 Then
            MessageBox.Show("出力項目を選択してください。", m_Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' If the trimmed name matches an item exactly, that condition is overwritten in place
        ' after confirmation and keeps its position. Otherwise the new condition is added at the
        ' end.
        Dim idx As Integer = cboJoken.Items.IndexOf(nm)
        If idx >= 0 Then
            If MessageBox.Show("「" & nm & "」を上書きします。よろしいですか？", m_Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            Jokens(idx) = JokenFromScreen(nm)
        Else
            Jokens.Add(JokenFromScreen(nm))
            idx = Jokens.Count - 1
        End If
        ' The previous index is set before WriteJokens, so the same transaction stores it pointing
        ' at this condition.
        SetZenkaiJoken(idx)
        If WriteJokens(strErrMsg) < 0 Then
            MessageBox.Show(strErrMsg, m_Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        ' The list is reloaded even when the write failed. ReloadJokenList holds m_Loading, so
        ' reselecting the entry does not reapply it over the screen.
        ReloadJokenList(idx)
    End Sub

    Private Sub btnJokenDel_Click(sender As Object, e As EventArgs) Handles btnJokenDel.Click
        Dim strErrMsg As String = ""
        ' Only a name that exactly matches a saved item, after trimming, can be deleted.
        Dim idx As Integer = cboJoken.Items.IndexOf(Trim(cboJoken.Text))
        If idx < 0 Then
            MessageBox.Show("削除する条件を選択してください。", m_Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If MessageBox.Show("「" & cboJoken.Text & "」を削除します。よろしいですか？", m_Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Jokens.RemoveAt(idx)
        ' The previous index is cleared because the positions after the removed entry shift down
        ' by one.
        SetZenkaiJoken(-1)
        If WriteJokens(strErrMsg) < 0 Then
            MessageBox.Show(strErrMsg, m_Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        ReloadJokenList(-1)
    End Sub

    Private Sub ReloadJokenList(ByVal idx As Integer)
        m_Loading = True
        cboJoken.Items.Clear()
        For Each jk As FK12.gtypExpJoken In Jokens
            cboJoken.Items.Add(jk.JkNm)
        Next
        ' An idx beyond the rebuilt list selects nothing.
        cboJoken.SelectedIndex = If(idx < cboJoken.Items.Count, idx, -1)
        ' cboJoken allows free text, so the text is cleared explicitly when nothing is selected.
        If idx < 0 Then cboJoken.Text = ""
        m_Loading = False
    End Sub

    Private Sub btnAllOn_Click(sender As Object, e As EventArgs) Handles btnAllOn.Click
        For i As Integer = 0 To chkCols.Items.Count - 1
            chkCols.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub btnAllOff_Click(sender As Object, e As EventArgs) Handles btnAllOff.Click
        For i As Integer = 0 To chkCols.Items.Count - 1
            chkCols.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub btnFile_Click(sender As Object, e As EventArgs) Handles btnFile.Click
        Using dlg As New SaveFileDialog
            dlg.Filter = "Excel ブック (*.xlsx)|*.xlsx"
            dlg.OverwritePrompt = True
            Try
                ' If these path calls throw ArgumentException for a malformed path, the dialog
                ' opens without a preset folder or name.
                dlg.InitialDirectory = IO.Path.GetDirectoryName(txtFile.Text)
                dlg.FileName = IO.Path.GetFileName(txtFile.Text)
            Catch ex As ArgumentException
            End Try
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtFile.Text = dlg.FileName
        End Using
    End Sub

    ''' <summary>並び順に使う列名（式の列は AS の別名、それ以外は列そのもの）</summary>
    Private Shared Function SortSqlOf(ByVal c As FK12.gtypExpCol) As String
        ' Order of preference: an explicit SortColNm, then the alias after the last " AS "
        ' (matched case-insensitively), then SqlColNm itself. For example, "A.KIN * 2 AS KIN2"
        ' gives "KIN2".
        If Trim(c.SortColNm) <> "" Then Return Trim(c.SortColNm)
        Dim p As Integer = c.SqlColNm.LastIndexOf(" AS ", StringComparison.OrdinalIgnoreCase)
        If p >= 0 Then Return Trim(c.SqlColNm.Substring(p + 4))
        Return Trim(c.SqlColNm)
    End Function

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        If chkCols.CheckedIndices.Count = 0 Then
            MessageBox.Show("出力項目を選択してください。", m_Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The folder must exist, but the file need not. A bare name such as "out.xlsx" has an
        ' empty directory part, so it is rejected.
        Dim fileNm As String = Trim(txtFile.Text)
        Dim dir As String = ""
        Try
            dir = IO.Path.GetDirectoryName(fileNm)
        Catch ex As ArgumentException
        End Try
        If fileNm = "" OrElse dir = "" OrElse Not IO.Directory.Exists(dir) Then
            MessageBox.Show("出力ファイルのフォルダがありません。", m_Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtFile.Focus()
            Exit Sub
        End If

        ' Everything below is written only after validation passes. The caller reads these FK12
        ' fields after getting DialogResult.OK.
        FK12.gintFK12_ExportType = ExportType
        Dim sel As New List(Of FK12.gtypExpCol)
        For Each i As Integer In chkCols.CheckedIndices
            ' Columns are taken in list order, not in the order they were checked.
            sel.Add(Cols(i))
        Next
        FK12.gusrFK12_ColSelect = sel.ToArray()
        ' Each level stores the SQL name from SortSqlOf with "ASC" or "DESC". Unused levels are
        ' set to "" so no value from an earlier run remains.
        For i As Integer = 0 To 2
            If cboSortCol(i).SelectedIndex > 0 Then
                FK12.gintFK12_SortCol(i) = SortSqlOf(Cols(cboSortCol(i).SelectedIndex - 1))
                FK12.gstrFK12_SortType(i) = If(cboSortType(i).SelectedIndex = 1, "DESC", "ASC")
            Else
                FK12.gintFK12_SortCol(i) = ""
                FK12.gstrFK12_SortType(i) = ""
            End If
        Next
        FK12.gstrFK12_ExportFileNm = fileNm

        ' 前回値
        If ExportType = C_TYPE_PIVT Then
            FK12.gstrFK12_ZenkaiFilePivt = fileNm
        Else
            FK12.gstrFK12_ZenkaiFileEdit = fileNm
        End If
        ' The previous condition is the position of the typed name, or -1 when the text is not a
        ' saved name.
        SetZenkaiJoken(cboJoken.Items.IndexOf(Trim(cboJoken.Text)))
        ' A failure to store previous values only warns. The export still goes ahead with OK.
        If FK12.WriteMeisaiExpZenkai(strErrMsg) < 0 Then
            MessageBox.Show(strErrMsg, m_Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
