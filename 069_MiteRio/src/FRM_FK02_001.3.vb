' Holds the load, close and grid-layout handling of a lookup form whose behaviour depends on
' m_iniFK02Mode, which picks the INI section, whether the product detail box is shown and the
' column layout of spdMain. On load, the window state and bounds saved under the section
' Me.Name_<mode> are restored. On close, the search-method radio choice, sort selections, checkbox
' filters (encoded as bit sums), column widths and window bounds are written back to
' gstrMyPgIniFullPath through Com05.Com05_IniSet. Each SetCol routine fixes spdMain's column
' count, calls RestoreColWidth, labels the columns and, when widths were missing, applies defaults
' and saves them at once with SaveColWidth. SetSpdDefine and SetSpdDefine_Sub prepare spdMain and
' spdSub and show any failure in a message box, returning 0 only when every step completed.
Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region "定数宣言"

#End Region

#Region "変数宣言"

#End Region

#Region "コントロール"

#End Region

#Region "---フォームロードイベント---"

    ''' <summary>
    ''' ロードイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_FK02_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only the Hin and Hin_Multi modes keep the product detail group box; every other mode
        ' hides it and shows Splitter1 instead.
        If m_iniFK02Mode <> FK02.FK02Mode.Hin And m_iniFK02Mode <> FK02.FK02Mode.Hin_Multi Then
            '商品詳細のGroupBoxを非表示に設定する
            Me.grpHinSyosai.Visible = False
            Me.Splitter1.Visible = True
        End If

        'ウィンドウの位置を復元
        Dim strIniWinStatus As String = ""
        Dim strIniGamenLeft As String = ""
        Dim strIniGamenTop As String = ""
        Dim strIniGamenWidth As String = ""
        Dim strIniGamenHeight As String = ""

        ' The mode name becomes part of the section, e.g. mode Hin gives <form name>_Hin, so
        ' Hin_Multi has its own window section, unlike column widths, where _Multi is stripped.
        Dim strIniSectionName As String = m_iniFK02Mode.ToString

        '前回モードの復元
        If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name & "_" & strIniSectionName, "WindowState", strIniWinStatus) = 0 AndAlso IsNumeric(strIniWinStatus) = True Then

            ' The value is the integer written at closing from CInt(Me.WindowState), so 0 is
            ' normal, 1 minimized and 2 maximized; a failed read or a non-numeric value goes to
            ' the Else branch and places the form at the top right.
            Select Case CInt(strIniWinStatus)
                ' A minimized state is not restored: the saved bounds are ignored and the form is
                ' placed at the top right, so it opens visible.
                Case 1
                    '最小化だった場合

                    '画面を自動的に右上に移動する
                    COM09_LocateForm(CType(Me, Form), Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)

                Case 2
                    '最大化だった場合
                    Me.WindowState = FormWindowState.Maximized

                    ' Leaving here skips the bounds restore, so Left/Top/Width/Height written
                    ' while maximized are never applied.
                    Exit Sub    '最大化だった場合は位置復元の必要性ナシ

                ' Normal state, and also any other number such as 3: each bound is restored on its
                ' own, so a missing or non-numeric key leaves only that property at its designer
                ' value.
                Case Else   '通常だった場合

                    '保存された位置を復元する
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name & "_" & strIniSectionName, "GamenLeft", strIniGamenLeft) = 0 Then
                        ' IsNumeric guards CInt, which would throw on text; a value such as "12.6"
                        ' passes and CInt rounds it to 13.
                        If IsNumeric(strIniGamenLeft) = True Then
                            Me.Left = CInt(strIniGamenLeft)
                        End If
                    End If

                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name & "_" & strIniSectionName, "GamenTop", strIniGamenTop) = 0 Then
                        If IsNumeric(strIniGamenTop) = True Then
                            Me.Top = CInt(strIniGamenTop)
                        End If
                    End If

                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name & "_" & strIniSectionName, "GamenWidth", strIniGamenWidth) = 0 Then
                        If IsNumeric(strIniGamenWidth) = True Then
                            Me.Width = CInt(strIniGamenWidth)
                        End If
                    End If

                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name & "_" & strIniSectionName, "GamenHeight", strIniGamenHeight) = 0 Then
                        If IsNumeric(strIniGamenHeight) = True Then
                            Me.Height = CInt(strIniGamenHeight)
                        End If
                    End If

            End Select
        Else
            '画面を自動的に右上に移動する
            COM09_LocateForm(CType(Me, Form), Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
        End If

    End Sub
#End Region

#Region "---列幅の復元（列の非表示前に行う）---"
    ''' <summary>
    ''' 列幅の復元（列の非表示前に行う）
    ''' </summary>
    ''' <param name="PI_sectionNm"></param>
    ''' <remarks></remarks>
    Private Sub RestoreColWidth(ByVal PI_sectionNm As String)

        ' w_ret is Com05_IniGet's result: 0 means the key was read and -50 means it is absent; any
        ' other code leaves both the flag and the width untouched.
        Dim w_ret As Integer
        Dim strMsg As String = ""
        Dim strIniColWidth As String = ""

        Try

            ' Stripping _Multi makes Hin_Multi read the same width keys as Hin, both under <form
            ' name>_Hin.
            PI_sectionNm = PI_sectionNm.Replace("_Multi", "")

            ' The loop runs over the current ColumnCount, so the caller must set the column count
            ' first; indexes beyond it are neither read nor applied.
            For i As Integer = 0 To Me.spdMain.ActiveSheet.ColumnCount - 1  '列ループ

                w_ret = _
                    Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name & "_" & PI_sectionNm, "ColWidth_" & i.ToString, strIniColWidth)

                ' m_exixtIni_ColWidth is overwritten per column, so its final value follows the
                ' last column that returned 0 or -50. Example with four columns where ColWidth_0
                ' to ColWidth_2 exist but ColWidth_3 is missing: three widths are applied, the
                ' flag ends False, and the caller's defaults then replace all four.
                If w_ret = -50 Then

                    'INIファイルに列幅情報がなかった場合

                    m_exixtIni_ColWidth = False

                ElseIf w_ret = 0 Then

                    '読み込みに成功した場合

                    If IsNumeric(strIniColWidth) = True Then
                        ' Stored widths under 5 are skipped without changing the flag, so a stored
                        ' 0 or 3 never collapses a column; the column keeps its current width.
                        If CInt(strIniColWidth) >= 5 Then
                            m_exixtIni_ColWidth = True
                            spdMain.ActiveSheet.Columns(i).Width = CInt(strIniColWidth)
                        End If
                    End If

                End If

            Next

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            ' The StackTrace is built inside the catch block, so frame 0 is this method, and the
            ' message shows the exception text, this class and this method name.
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                                                     st.GetFrame(0).GetMethod.Name
        Finally
            ' The warning is shown from Finally only when the catch filled strMsg; nothing is
            ' rethrown, so callers continue with whatever widths were applied before the failure.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

#Region "---列幅の保存---"
    ''' <summary>
    ''' 列非表示前に行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveColWidth(ByVal PI_sectionNm As String)

        ' Same _Multi stripping as RestoreColWidth, so reading and writing share one section per
        ' base mode.
        PI_sectionNm = PI_sectionNm.Replace("_Multi", "")

        For i As Integer = 0 To Me.spdMain.ActiveSheet.ColumnCount - 1  '列ループ

            ' Writes the width of every column of the active sheet, hidden or not, as
            ' ColWidth_<index>; this loop writes only indexes 0 to ColumnCount - 1.
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name & "_" & PI_sectionNm, "ColWidth_" & i.ToString, spdMain.ActiveSheet.Columns(i).Width)

        Next

        'spdSubは、設定列数が少ないため、列幅の保存を行わない

    End Sub
#End Region

#Region " アプリケーション終了"

    ''' <summary>
    ''' アプリケーション終了処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_FK02_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '注意：このFormClosingイベントは、FRM_FK02_100で複写しないと機能しないので要注意！

        '画面クラスを直接破棄する

        Try
            ' Disposal errors are swallowed so that a failure here does not stop the settings
            ' below from being saved.
            If Not m_ds Is Nothing Then m_ds.Dispose()
        Catch ex As Exception
        End Try

        '検索方法ラジオボタンの選択状態によって「0:品コード」 「1:品コード_規格」 「2:品名」のいずれかをiniに保存（2011/8/23）
        If radBassuiCd.Checked = True Then
            ' Keys carry the mode's integer value, e.g. Bassui_3 for a mode whose value is 3, and
            ' go into the Me.Name section, separate from the per-mode sections used for window
            ' bounds and widths.
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Bassui_" & CInt(m_iniFK02Mode).ToString, 0)
        ElseIf radBassuiKm.Checked = True Then
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Bassui_" & CInt(m_iniFK02Mode).ToString, 1)
        Else
            ' Any state other than the first two radios being checked is stored as 2.
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Bassui_" & CInt(m_iniFK02Mode).ToString, 2)
        End If

        '並べ替えも保存しておく
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Sort_" & CInt(m_iniFK02Mode).ToString, cboSortKey.SelectedIndex)
        ' SelectedIndex values are stored as they are, so -1 is written when a combo has no
        ' selection.
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SortType_" & CInt(m_iniFK02Mode).ToString, cboSortType.SelectedIndex)

        '構成区分
        If chkKousei_Nasi.Checked = True And _
           chkKousei_Kansei.Checked = True And _
           chkKousei_Set.Checked = True Then
            '三つ☑の場合、全表示なので０になる
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KouseiParam_" & CInt(m_iniFK02Mode).ToString, "0")
        Else

            ' Otherwise each checked box adds a bit: Nasi 1, Kansei 2, Set 4. For example, Nasi
            ' and Set checked gives 1 + 4 = 5, and Kansei alone gives 2.
            Dim intKouseiWk As Integer = 0
            If chkKousei_Nasi.Checked = True Then intKouseiWk = intKouseiWk + 1
            If chkKousei_Kansei.Checked = True Then intKouseiWk = intKouseiWk + 2
            If chkKousei_Set.Checked = True Then intKouseiWk = intKouseiWk + 4

            ' Written as text with CStr, the same form as the "0" string used for the all-checked
            ' case.
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KouseiParam_" & CInt(m_iniFK02Mode).ToString, CStr(intKouseiWk))

        End If

        'ロット区分
        If chkLot_Normal.Checked = True And _
           chkLot_Lot.Checked = True Then
            '二つ☑の場合、全表示なので０になる
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "LotParam_" & CInt(m_iniFK02Mode).ToString, "0")
        Else

            ' The lot filter uses two bits, Normal 1 and Lot 2, so Lot alone stores 2; both
            ' checked is handled above as 0.
            Dim intLotWk As Integer = 0
            If chkLot_Normal.Checked = True Then intLotWk = intLotWk + 1
            If chkLot_Lot.Checked = True Then intLotWk = intLotWk + 2

            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "LotParam_" & CInt(m_iniFK02Mode).ToString, CStr(intLotWk))

        End If

        '諸経費
        If chkSyokeihiOff.Checked = True And _
           chkSyokeihiOn.Checked = True Then
            '二つ☑の場合、全表示なので０になる
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SyokeihiParam_" & CInt(m_iniFK02Mode).ToString, "0")
        Else

            ' The same two-bit scheme, reusing the name intLotWk: Off 1, On 2, so only On checked
            ' stores "2".
            Dim intLotWk As Integer = 0
            If chkSyokeihiOff.Checked = True Then intLotWk = intLotWk + 1
            If chkSyokeihiOn.Checked = True Then intLotWk = intLotWk + 2

            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SyokeihiParam_" & CInt(m_iniFK02Mode).ToString, CStr(intLotWk))

        End If

        '外国
        If chkGaikoku_No.Checked = True And _
           chkGaikoku_Yes.Checked = True Then
            '二つ☑の場合、全表示なので０になる
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GaikokuParam_" & CInt(m_iniFK02Mode).ToString, "0")
        Else

            ' The foreign filter follows the same scheme, No 1 and Yes 2, stored under
            ' GaikokuParam_<mode value>.
            Dim intLotWk As Integer = 0
            If chkGaikoku_No.Checked = True Then intLotWk = intLotWk + 1
            If chkGaikoku_Yes.Checked = True Then intLotWk = intLotWk + 2

            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GaikokuParam_" & CInt(m_iniFK02Mode).ToString, CStr(intLotWk))

        End If


        '画面を閉じる直前のモードによって列幅情報を保存
        Dim strIniSectionName As String = m_iniFK02Mode.ToString

        ' SaveColWidth strips _Multi, so closing in Hin_Multi updates the widths that Hin mode
        ' reads next time.
        Me.SaveColWidth(strIniSectionName)  'M_COLUMNセクションに列幅情報を保存する(2011/9/27)

        '終了時の最終画面モードを保存する（0=通常 1=最小化 2=最大化）
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name & "_" & strIniSectionName, "WindowState", CInt(Me.WindowState))

        '終了直前の画面位置を保存する
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name & "_" & strIniSectionName, "GamenLeft", Me.Left)
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name & "_" & strIniSectionName, "GamenTop", Me.Top)
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name & "_" & strIniSectionName, "GamenWidth", Me.Width)
        ' Position and size are written whatever the window state, so a minimized or maximized
        ' close replaces the last normal bounds; Load skips them for states 1 and 2.
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name & "_" & strIniSectionName, "GamenHeight", Me.Height)

    End Sub
#End Region 'アプリケーション終了

#Region " FPスプレッドの定義設定"

    ''' <summary>
    ''' FPスプレッド初期設定処理(グリッド以外の項目をセットする)
    ''' </summary>
    ''' <returns>0=正常、0以外=異常</returns>
    ''' <remarks>エラーの場合はエラー表示まで行う</remarks>
    Private Function SetSpdDefine() As Integer

        ' strMSG holds the error text from either SpdComm.AddNamedStyle_Text or the catch block,
        ' and any non-empty value is shown in Finally.
        Dim strMSG As String = ""
        ' -255 remains the result unless execution reaches the assignment of 0 at the end of the
        ' Try.
        Dim RtnInt As Integer = -255

        Try

            '「TabStripPolicy.WhenNeeded」にすると、シートが1つの時でも下端にシート切り替えのタブが表示される
            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never

            '全スプレッドフォーカスインジケータ（白い点線枠の行）の設定
            SpdComm.SetFocusIndicator(Me.spdMain)

            '全スプレッドIME制御（「日本語入力OFF」設定）
            SpdComm.ChangeInputmap(Me.spdMain)

            '行の選択を可能にする
            spdMain.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows

            '参照方式　Ｒ１Ｃ１形式
            spdMain.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            '文字列用デザイン
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strMSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo Proc_End

            '（仮）DB更新のテスト的な意味あいから、列数は可変列とする
            Me.spdMain.ActiveSheet.RowCount = 0


            ' Reached only when the style was added; a non-zero AddNamedStyle_Text result jumps to
            ' Proc_End with -255 still set.
            RtnInt = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            ' Frame 0 here is SetSpdDefine itself, so the message names this method.
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                                                     st.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

' The GoTo leaves the Try, so Finally has already shown any message before the value is returned.
Proc_End:

        Return RtnInt

    End Function

    'サブスプレッドの初期設定
    Private Function SetSpdDefine_Sub() As Integer

        Dim strMSG As String = ""
        Dim RtnInt As Integer = -255

        Try

            '「TabStripPolicy.WhenNeeded」にすると、シートが1つの時でも下端にシート切り替えのタブが表示される
            spdSub.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never

            '全スプレッドフォーカスインジケータ（白い点線枠の行）の設定
            SpdComm.SetFocusIndicator(Me.spdSub)

            '全スプレッドIME制御（「日本語入力OFF」設定）
            SpdComm.ChangeInputmap(Me.spdSub)

            '行の選択を可能にする
            spdSub.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows

            '参照方式　Ｒ１Ｃ１形式
            spdSub.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            'スプレッドシートを行選択モードとする
            spdSub.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode

            '文字列用デザイン
            If SpdComm.AddNamedStyle_Text(Me.spdSub, C_STYLENAME_TEXT, strMSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo Proc_End

            '列見出し設定
            Me.spdSub.ActiveSheet.Columns(2).Label = gstrKIKAKU_TITLE   '列ラベル

            '（仮）DB更新のテスト的な意味あいから、列数は可変列とする
            Me.spdSub.ActiveSheet.RowCount = 0


            ' No column count is set for spdSub here; only its column 2 label and empty row count
            ' are fixed before success is recorded.
            RtnInt = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                                                     st.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

Proc_End:

        ' Same contract as SetSpdDefine: 0 on success, and -255 after a style failure or
        ' exception, with the message already shown.
        Return RtnInt

    End Function

    ''' <summary>
    ''' Customer layout with four columns. The column count is set before RestoreColWidth so the
    ''' width loop covers exactly these columns; labels follow, and default widths apply only when
    ''' the lookup left the flag False.
    ''' </summary>
    Private Sub SetColToksk()

        Dim spdCol As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

        '列数
        spdCol.ColumnCount = 4

        '基本表示列を表示
        spdCol.Columns(0, 3).Visible = True

        '基本表示列以外の非表示列を非表示
        If spdCol.ColumnCount > 4 Then
            spdCol.Columns(4, spdCol.ColumnCount - 1).Visible = False
        End If

        'スプレッドの列幅を復元する
        Call RestoreColWidth(Me.m_iniFK02Mode.ToString)

        spdCol.Columns(0).Label = "得意先ｺｰﾄﾞ"
        spdCol.Columns(1).Label = "カナ"
        spdCol.Columns(2).Label = "名称１"
        spdCol.Columns(3).Label = "名称２"

        ' The defaults are saved at once, so the next open finds the ColWidth keys and restores
        ' these same values instead of falling back again.
        If m_exixtIni_ColWidth = False Then
            'INIファイルに列幅情報がなかった場合

            'デフォルト列幅を設定する
            spdCol.Columns(0).Width = 110
            spdCol.Columns(1).Width = 110
            spdCol.Columns(2).Width = 290
            spdCol.Columns(3).Width = 290

            'スプレッドの列幅をIniファイルに保存
            Call Me.SaveColWidth(Me.m_iniFK02Mode.ToString)

        End If

        If spdCol.RowCount > 0 Then
            ' Applies the text style to every cell of existing rows; after SetSpdDefine leaves
            ' RowCount at 0 nothing is styled, and the guard avoids a range ending at row -1.
            spdCol.Cells(0, 0, spdCol.RowCount - 1, spdCol.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        spdCol = Nothing

    End Sub

    ''' <summary>
    ''' Same four-column flow and default widths (110, 110, 290, 290) as SetColToksk; only the label
    ''' of column 0 differs.
    ''' </summary>
    Private Sub SetColSeqsk()

        Dim spdCol As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

        '列数
        spdCol.ColumnCount = 4

        '基本表示列を表示
        spdCol.Columns(0, 3).Visible = True

        '基本表示列以外の非表示列を非表示
        If spdCol.ColumnCount > 4 Then
            spdCol.Columns(4, spdCol.ColumnCount - 1).Visible = False
        End If

        'スプレッドの列幅を復元する
        Call RestoreColWidth(Me.m_iniFK02Mode.ToString)

        spdCol.Columns(0).Label = "請求先ｺｰﾄﾞ"
        spdCol.Columns(1).Label = "カナ"
        spdCol.Columns(2).Label = "名称１"
        spdCol.Columns(3).Label = "名称２"

        If m_exixtIni_ColWidth = False Then
            'INIファイルに列幅情報がなかった場合

            'デフォルト列幅を設定する
            spdCol.Columns(0).Width = 110
            spdCol.Columns(1).Width = 110
            spdCol.Columns(2).Width = 290
            spdCol.Columns(3).Width = 290

            'スプレッドの列幅をIniファイルに保存
            Call Me.SaveColWidth(Me.m_iniFK02Mode.ToString)

        End If

        If spdCol.RowCount > 0 Then
            spdCol.Cells(0, 0, spdCol.RowCount - 1, spdCol.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        spdCol = Nothing

    End Sub

    ''' <summary>
    ''' Same four-column flow as SetColToksk, with its own code label in column 0.
    ''' </summary>
    Private Sub SetColSirsk()

        Dim spdCol As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

        '列数
        spdCol.ColumnCount = 4

        '基本表示列を表示
        spdCol.Columns(0, 3).Visible = True

        '基本表示列以外の非表示列を非表示
        If spdCol.ColumnCount > 4 Then
            spdCol.Columns(4, spdCol.ColumnCount - 1).Visible = False
        End If

        'スプレッドの列幅を復元する
        Call RestoreColWidth(Me.m_iniFK02Mode.ToString)

        spdCol.Columns(0).Label = "仕入先ｺｰﾄﾞ"
        spdCol.Columns(1).Label = "カナ"
        spdCol.Columns(2).Label = "名称１"
        spdCol.Columns(3).Label = "名称２"

        If m_exixtIni_ColWidth = False Then
            'INIファイルに列幅情報がなかった場合

            'デフォルト列幅を設定する
            spdCol.Columns(0).Width = 110
            spdCol.Columns(1).Width = 110
            spdCol.Columns(2).Width = 290
            spdCol.Columns(3).Width = 290

            'スプレッドの列幅をIniファイルに保存
            Call Me.SaveColWidth(Me.m_iniFK02Mode.ToString)

        End If

        If spdCol.RowCount > 0 Then
            spdCol.Cells(0, 0, spdCol.RowCount - 1, spdCol.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        spdCol = Nothing

    End Sub

    ''' <summary>
    ''' Same four-column flow as SetColToksk, with its own code label in column 0.
    ''' </summary>
    Private Sub SetColSihsk()

        Dim spdCol As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

        '列数
        spdCol.ColumnCount = 4

        '基本表示列を表示
        spdCol.Columns(0, 3).Visible = True

        '基本表示列以外の非表示列を非表示
        If spdCol.ColumnCount > 4 Then
            spdCol.Columns(4, spdCol.ColumnCount - 1).Visible = False
        End If

        'スプレッドの列幅を復元する
        Call RestoreColWidth(Me.m_iniFK02Mode.ToString)

        spdCol.Columns(0).Label = "支払先ｺｰﾄﾞ"
        spdCol.Columns(1).Label = "カナ"
        spdCol.Columns(2).Label = "名称１"
        spdCol.Columns(3).Label = "名称２"

        If m_exixtIni_ColWidth = False Then
            'INIファイルに列幅情報がなかった場合

            'デフォルト列幅を設定する
            spdCol.Columns(0).Width = 110
            spdCol.Columns(1).Width = 110
            spdCol.Columns(2).Width = 290
            spdCol.Columns(3).Width = 290

            'スプレッドの列幅をIniファイルに保存
            Call Me.SaveColWidth(Me.m_iniFK02Mode.ToString)

        End If

        If spdCol.RowCount > 0 Then
            spdCol.Cells(0, 0, spdCol.RowCount - 1, spdCol.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        spdCol = Nothing

    End Sub

    ''' <summary>
    ''' Five columns: a delivery code and two names, followed by a related customer code and short
    ''' name.
    ''' </summary>
    Private Sub SetColNounyu()

        Dim spdCol As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

        '列数
        spdCol.ColumnCount = 5

        '基本表示列を表示
        spdCol.Columns(0, 2).Visible = True

        '基本表示列以外の非表示列を非表示
        If spdCol.ColumnCount > 5 Then
            spdCol.Columns(5, spdCol.ColumnCount - 1).Visible = False
        End If

        'スプレッドの列幅を復元する
        Call RestoreColWidth(Me.m_iniFK02Mode.ToString)

        spdCol.Columns(0).Label = "納入先ｺｰﾄﾞ"
        spdCol.Columns(1).Label = "名称１"
        spdCol.Columns(2).Label = "名称２"
        spdCol.Columns(3).Label = "得意先ｺｰﾄﾞ"
        spdCol.Columns(4).Label = "得意先略名"

        ' Defaults 110, 290, 290, 110 and 150 total 950 across the five columns when no saved
        ' widths exist.
        If m_exixtIni_ColWidth = False Then
            'INIファイルに列幅情報がなかった場合

            'デフォルト列幅を設定する
            spdCol.Columns(0).Width = 110
            spdCol.Columns(1).Width = 290
            spdCol.Columns(2).Width = 290
            spdCol.Columns(3).Width = 110
            spdCol.Columns(4).Width = 150

            'スプレッドの列幅をIniファイルに保存
            Call Me.SaveColWidth(Me.m_iniFK02Mode.ToString)

        End If

        If spdCol.RowCount > 0 Then
            spdCol.Cells(0, 0, spdCol.RowCount - 1, spdCol.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        spdCol = Nothing

    End Sub

    ''' <summary>
    ''' Same five-column flow and default widths as SetColNounyu, with supplier columns in positions
    ''' 3 and 4.
    ''' </summary>
    Private Sub SetColChokuso()

        Dim spdCol As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

        '列数
        spdCol.ColumnCount = 5

        '基本表示列を表示
        spdCol.Columns(0, 2).Visible = True

        '基本表示列以外の非表示列を非表示
        If spdCol.ColumnCount > 5 Then
            spdCol.Columns(5, spdCol.ColumnCount - 1).Visible = False
        End If

        'スプレッドの列幅を復元する
        Call RestoreColWidth(Me.m_iniFK02Mode.ToString)

        spdCol.Columns(0).Label = "直送先ｺｰﾄﾞ"
        spdCol.Columns(1).Label = "名称１"
        spdCol.Columns(2).Label = "名称２"
        spdCol.Columns(3).Label = "仕入先ｺｰﾄﾞ"
        spdCol.Columns(4).Label = "仕入先略名"

        If m_exixtIni_ColWidth = False Then
            'INIファイルに列幅情報がなかった場合

            'デフォルト列幅を設定する
            spdCol.Columns(0).Width = 110
            spdCol.Columns(1).Width = 290
            spdCol.Columns(2).Width = 290
            spdCol.Columns(3).Width = 110
            spdCol.Columns(4).Width = 150

            'スプレッドの列幅をIniファイルに保存
            Call Me.SaveColWidth(Me.m_iniFK02Mode.ToString)

        End If

        If spdCol.RowCount > 0 Then
            spdCol.Cells(0, 0, spdCol.RowCount - 1, spdCol.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        spdCol = Nothing

    End Sub

    ''' <summary>
    ''' Two columns, code and name, so RestoreColWidth reads only ColWidth_0 and ColWidth_1.
    ''' </summary>
    Private Sub SetColUnsou()

        Dim spdCol As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

        '列数
        spdCol.ColumnCount = 2

        '基本表示列を表示
        spdCol.Columns(0, 1).Visible = True

        '基本表示列以外の非表示列を非表示
        If spdCol.ColumnCount > 2 Then
            spdCol.Columns(2, spdCol.ColumnCount - 1).Visible = False
        End If

        'スプレッドの列幅を復元する
        Call RestoreColWidth(Me.m_iniFK02Mode.ToString)

        spdCol.Columns(0).Label = "運送会社ｺｰﾄﾞ"
        spdCol.Columns(1).Label = "名称"

        If m_exixtIni_ColWidth = False Then
            'INIファイルに列幅情報がなかった場合

            'デフォルト列幅を設定する
            spdCol.Columns(0).Width = 110
            spdCol.Columns(1).Width = 290

            'スプレッドの列幅をIniファイルに保存
            Call Me.SaveColWidth(Me.m_iniFK02Mode.ToString)

        End If

        If spdCol.RowCount > 0 Then
            spdCol.Cells(0, 0, spdCol.RowCount - 1, spdCol.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        spdCol = Nothing

    End Sub

    ''' <summary>
    ''' Three columns, code and two names, with defaults 110, 290 and 290.
    ''' </summary>
    Private Sub SetColSoufu()

        Dim spdCol As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

        '列数
        spdCol.ColumnCount = 3

        '基本表示列を表示
        spdCol.Columns(0, 2).Visible = True

        '基本表示列以外の非表示列を非表示
        If spdCol.ColumnCount > 3 Then
            spdCol.Columns(3, spdCol.ColumnCount - 1).Visible = False
        End If

        'スプレッドの列幅を復元する
        Call RestoreColWidth(Me.m_iniFK02Mode.ToString)

        spdCol.Columns(0).Label = "送付元ｺｰﾄﾞ"
        spdCol.Columns(1).Label = "名称１"
        spdCol.Columns(2).Label = "名称２"

        If m_exixtIni_ColWidth = False Then
            'INIファイルに列幅情報がなかった場合

            'デフォルト列幅を設定する
            spdCol.Columns(0).Width = 110
            spdCol.Columns(1).Width = 290
            spdCol.Columns(2).Width = 290

            'スプレッドの列幅をIniファイルに保存
            Call Me.SaveColWidth(Me.m_iniFK02Mode.ToString)

        End If

        If spdCol.RowCount > 0 Then
            spdCol.Cells(0, 0, spdCol.RowCount - 1, spdCol.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        spdCol = Nothing

    End Sub

    ''' <summary>
    ''' Column 3's label comes from gstrKIKAKU_TITLE, the same heading SetSpdDefine_Sub gives
    ''' spdSub's column 2.
    ''' </summary>
    Private Sub SetColHin()

        Dim spdCol As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

        '列数
        spdCol.ColumnCount = 4


        '基本表示列を表示
        spdCol.Columns(0, 3).Visible = True

        '基本表示列以外の非表示列を非表示
        If spdCol.ColumnCount > 4 Then
            spdCol.Columns(4, spdCol.ColumnCount - 1).Visible = False
        End If

        'スプレッドの列幅を復元する
        Call RestoreColWidth(Me.m_iniFK02Mode.ToString)

        spdCol.Columns(0).Label = "商品ｺｰﾄﾞ"
        spdCol.Columns(1).Label = "カナ"
        spdCol.Columns(2).Label = "品名"
        spdCol.Columns(3).Label = gstrKIKAKU_TITLE

        ' In Hin_Multi both RestoreColWidth and SaveColWidth map to the Hin section, so defaults
        ' written here are shared by the two modes.
        If m_exixtIni_ColWidth = False Then
            'INIファイルに列幅情報がなかった場合

            'デフォルト列幅を設定する
            spdCol.Columns(0).Width = 110
            spdCol.Columns(1).Width = 110
            spdCol.Columns(2).Width = 290
            spdCol.Columns(3).Width = 290

            'スプレッドの列幅をIniファイルに保存
            Call Me.SaveColWidth(Me.m_iniFK02Mode.ToString)

        End If

        If spdCol.RowCount > 0 Then
            spdCol.Cells(0, 0, spdCol.RowCount - 1, spdCol.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        spdCol = Nothing

    End Sub

    ''' <summary>
    ''' Three columns, code and two summary names, with the same defaults as SetColSoufu.
    ''' </summary>
    Private Sub SetColTekiyou()

        Dim spdCol As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

        '列数
        spdCol.ColumnCount = 3

        '基本表示列を表示
        spdCol.Columns(0, 2).Visible = True

        '基本表示列以外の非表示列を非表示
        If spdCol.ColumnCount > 3 Then
            spdCol.Columns(3, spdCol.ColumnCount - 1).Visible = False
        End If

        'スプレッドの列幅を復元する
        Call RestoreColWidth(Me.m_iniFK02Mode.ToString)

        spdCol.Columns(0).Label = "摘要ｺｰﾄﾞ"
        spdCol.Columns(1).Label = "摘要名１"
        spdCol.Columns(2).Label = "摘要名２"

        If m_exixtIni_ColWidth = False Then
            'INIファイルに列幅情報がなかった場合

            'デフォルト列幅を設定する
            spdCol.Columns(0).Width = 110
            spdCol.Columns(1).Width = 290
            spdCol.Columns(2).Width = 290

            'スプレッドの列幅をIniファイルに保存
            Call Me.SaveColWidth(Me.m_iniFK02Mode.ToString)

        End If
        If spdCol.RowCount > 0 Then
            spdCol.Cells(0, 0, spdCol.RowCount - 1, spdCol.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        spdCol = Nothing

    End Sub

    ''' <summary>
    ''' Four account columns; the account-type column defaults to 70, narrower than the two 290-wide
    ''' text columns.
    ''' </summary>
    Private Sub SetColKoza()

        Dim spdCol As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

        '列数
        spdCol.ColumnCount = 4

        '基本表示列を表示
        spdCol.Columns(0, 3).Visible = True

        '基本表示列以外の非表示列を非表示
        If spdCol.ColumnCount > 4 Then
            spdCol.Columns(4, spdCol.ColumnCount - 1).Visible = False
        End If

        'スプレッドの列幅を復元する
        Call RestoreColWidth(Me.m_iniFK02Mode.ToString)

        spdCol.Columns(0).Label = "口座ｺｰﾄﾞ"
        spdCol.Columns(1).Label = "取引口座"
        spdCol.Columns(2).Label = "口座種別"
        spdCol.Columns(3).Label = "カナ名義"

        If m_exixtIni_ColWidth = False Then
            'INIファイルに列幅情報がなかった場合

            'デフォルト列幅を設定する
            spdCol.Columns(0).Width = 110
            spdCol.Columns(1).Width = 290
            spdCol.Columns(2).Width = 70
            spdCol.Columns(3).Width = 290

            'スプレッドの列幅をIniファイルに保存
            Call Me.SaveColWidth(Me.m_iniFK02Mode.ToString)

        End If

        If spdCol.RowCount > 0 Then
            spdCol.Cells(0, 0, spdCol.RowCount - 1, spdCol.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        spdCol = Nothing

    End Sub

    ''' <summary>
    ''' Two columns, department code and name, with defaults 110 and 290.
    ''' </summary>
    Private Sub SetColBusyo()

        Dim spdCol As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

        '列数
        spdCol.ColumnCount = 2

        '基本表示列を表示
        spdCol.Columns(0, 1).Visible = True

        '基本表示列以外の非表示列を非表示
        If spdCol.ColumnCount > 2 Then
            spdCol.Columns(2, spdCol.ColumnCount - 1).Visible = False
        End If

        'スプレッドの列幅を復元する
        Call RestoreColWidth(Me.m_iniFK02Mode.ToString)

        spdCol.Columns(0).Label = "部署ｺｰﾄﾞ"
        spdCol.Columns(1).Label = "部署名"

        If m_exixtIni_ColWidth = False Then
            'INIファイルに列幅情報がなかった場合

            'デフォルト列幅を設定する
            spdCol.Columns(0).Width = 110
            spdCol.Columns(1).Width = 290

            'スプレッドの列幅をIniファイルに保存
            Call Me.SaveColWidth(Me.m_iniFK02Mode.ToString)

        End If

        If spdCol.RowCount > 0 Then
            spdCol.Cells(0, 0, spdCol.RowCount - 1, spdCol.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End If

        spdCol = Nothing

    End Sub

#End Region 'FPスプレッドの定義設定

End Class
