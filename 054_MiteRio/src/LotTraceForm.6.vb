' Builds the lot-trace form's report pages and handles its trace-mode, lot-number and tree-view
' events. KaiPage starts a new report sheet, fills its header cells and resets m_xlsOutRowCount to
' 0, and PrintKeisen then uses that counter to place a bordered block of rows on the current
' sheet. When a lot number is validated, the matching lot-serial records are looked up, with a
' picker shown if there is more than one. In tree mode the combo box is then filled with origin
' lots, and choosing one shows the matching TreeView in the LotTreeView collection. Pressing F3 on
' a tree node reads the node's "kind,sequence" name, checks permissions, launches the matching
' entry program with that sequence and waits for it to report in.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports System.Text

Partial Public Class LotTraceForm
    Inherits FRM_COM01_001

#Region "定数定義"
    ''' <summary>
    ''' 0.フォーム初期化エラー
    ''' 1.フォーム初期化済
    ''' 2.表示中
    ''' </summary>
    Private Enum MyMode
        ''' <summary>
        ''' Zero is the failure state, so an unset mode value reads as an initialization error.
        ''' </summary>
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum
    ''' <summary>
    ''' データシートカラム定義
    ''' </summary>
    Private Enum enmColTrace
        ''' <summary>
        ''' Zero-based column positions of the trace data sheet, from DataNo = 0 to Bikou = 21.
        ''' </summary>
        DataNo = 0
        DenBnrCd
        DenkuCd
        KanseiHInLotRen
        SoukoCd
        LotNo
        LotRen
        InOutYmd
        DenBnr
        DenNo
        LineNo
        DenkuRm
        SoukoRm
        Nm
        Sur
        Jur
        GTankaFl
        Gentanka
        TankaFl
        UriTanka
        SellByYmd
        Bikou
        ''' <summary>
        ''' ListEnd equals 22, the number of columns before it, so it can serve as the column count.
        ''' </summary>
        ListEnd
    End Enum


    ''' <summary>
    ''' Zero-based column positions for a second sheet layout; ListEnd equals 12, the count of the
    ''' columns before it.
    ''' </summary>
    Private Enum enmColTraceEnd
        DataNo
        UriYmd
        TokskCd
        TokskRm
        HinCd
        HinNm
        UriNo
        Sur
        Jur
        TankaFl
        UriTanka
        UriKin
        ListEnd
    End Enum

#End Region

#Region "Private Functions"
    'キー罫線
    Private Function PrintKeisen() As Integer
        ' -255 is the failure result and stays in place unless every border call finishes.
        PrintKeisen = -255
        Dim wStr As String = ""

        Try

            With Me.XlsxReport1
                ' The block starts at row m_Design_StartRow + m_xlsOutRowCount - 1 and spans
                ' m_Design_Rows rows across columns 1 to m_Design_Cols. For example, StartRow 5,
                ' out-row count 3 and 2 design rows give rows 7 to 8. This call passes the whole
                ' block to LineRight.
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)   '実線で描画
                ' The top edge is drawn on the block's first row only, and the bottom edge on its
                ' last row only.
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1), m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                ' The outer left and right edges are drawn on column 1 and column m_Design_Cols,
                ' each over the full height of the block.
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, 1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)   '実線で描画
            End With

            PrintKeisen = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and method after the
            ' exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wStr = ex.Message & ControlChars.CrLf & ControlChars.CrLf
            wStr &= st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            ' Any error message is shown here, after the Try has ended, and the caller gets -255.
            If wStr <> "" Then
                MessageBox.Show(wStr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' There is no Try here, so an exception from the report library reaches the caller. When the
    ''' method finishes normally it returns True.
    ''' </summary>
    Private Function KaiPage(ByVal PI_ReplaceKaiSheetNm As String) As Boolean
        With Me.XlsxReport1
            ' Opens a new page, then calls Page.Repeat for rows 1 to m_Design_PageRow before the
            ' placeholder cells are filled.
            .Page.Next(True)
            .Page.Repeat(1, m_Design_PageRow)
            ' Only the Trace_F and Trace_B modes fill the trace, product and other-condition
            ' cells. In any other mode those cells keep what the page holds.
            Select Case MDL_LZ15_Main.m_Joken.Tuiseki
                Case MDL_LZ15_Main.enmTuiseki.Trace_F
                    .Cell("**追跡", 0, 0).Value = "トレースフォワート゛"
                    .Cell("**条件_商品", 0, 0).Value = PI_ReplaceKaiSheetNm
                    ' m_prtJoken is written as its ToString text, so it must be set before a page
                    ' is started.
                    .Cell("**条件_その他", 0, 0).Value = Me.m_prtJoken.ToString()
                Case MDL_LZ15_Main.enmTuiseki.Trace_B
                    .Cell("**追跡", 0, 0).Value = "トレースバック"
                    .Cell("**条件_商品", 0, 0).Value = PI_ReplaceKaiSheetNm
                    .Cell("**条件_その他", 0, 0).Value = Me.m_prtJoken.ToString()
            End Select

            ' The company cell combines the code and the short name with one space between them.
            .Cell("**会社", 0, 0).Value = FK01.gstrKaiCd & " " & FK01.gstrKaiRyk
            .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_ReplaceKaiSheetNm
            ' Resetting the counter makes PrintKeisen place the next block at m_Design_StartRow -
            ' 1 on the new sheet.
            m_xlsOutRowCount = 0
        End With
        Return True
    End Function
    ''' <summary>
    ''' iniファイルの読込
    ''' </summary>
    Private Function ReadIni() As Integer
        'iniファイルの読込
        Dim rtn As Integer = -255
        Dim wMsg As String = ""
        Try
            ' Nothing in this Try can throw, so the result is 0 and no message is shown.
            rtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf
            wMsg &= st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function


    ''' <summary>
    ''' 直前で取得したIniファイルの内容を反映
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim rtn As Integer = -255
        Dim wMsg As String = ""
        Try
            ' As in ReadIni, the Try holds only the assignment, so 0 is returned.
            rtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf
            wMsg &= st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function

#End Region

#Region "コントロールイベント"

    ''' <summary>
    ''' ラジオボタン変更
    ''' </summary>
    Private Sub radTrace_F_CheckedChanged(sender As Object, e As EventArgs) Handles radTrace_B.CheckedChanged, radTrace_FE.CheckedChanged, radTrace_F.CheckedChanged
        ' This handler runs for each of the three radio buttons, on both checking and unchecking,
        ' so the branch is chosen from whichever button is checked at that moment.
        If True = radTrace_F.Checked Then
            lblTitle_Hin.Visible = True : txtHinCd.Visible = True : lblHinRm.Visible = True : lblTitleDenBnr.Visible = True
            lblTitle_Souko.Visible = True : txtSoukoCd.Visible = True : lblSoukoNm.Visible = True
            ' The period and partner fields are shared: forward trace labels them for purchases
            ' and points the code box at the supplier master, while backward trace uses sales and
            ' the customer master.
            lblTitle_Kikan.Visible = True : lblTitle_Kikan.Text = "仕入日" : txtKikanFr.Visible = True : txtKikanTo.Visible = True
            lblTitle_Torihiki.Visible = True : lblTitle_Torihiki.Text = "仕入先" : txtTorihikiCd.Visible = True : txtTorihikiCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk : lblTorihikiRm.Visible = True
            cboDenpyo.Visible = True : Label5.Visible = True : lblFukumu.Text = "を含む"
            lblTitleOrgLot.Visible = False : cboOrgLotNo.Visible = False : lblOrgLotKensuu.Visible = False
        ElseIf True = radTrace_B.Checked Then
            lblTitle_Hin.Visible = True : txtHinCd.Visible = True : lblHinRm.Visible = True : lblTitleDenBnr.Visible = True
            lblTitle_Souko.Visible = True : txtSoukoCd.Visible = True : lblSoukoNm.Visible = True
            lblTitle_Kikan.Visible = True : lblTitle_Kikan.Text = "売上日" : txtKikanFr.Visible = True : txtKikanTo.Visible = True
            lblTitle_Torihiki.Visible = True : lblTitle_Torihiki.Text = "得意先" : txtTorihikiCd.Visible = True : txtTorihikiCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk : lblTorihikiRm.Visible = True
            cboDenpyo.Visible = True : Label5.Visible = True : lblFukumu.Text = "を含む"
            lblTitleOrgLot.Visible = False : cboOrgLotNo.Visible = False : lblOrgLotKensuu.Visible = False
        ElseIf True = radTrace_FE.Checked Then
            ' In FE mode every filter input is hidden and only the lot number stays relevant.
            lblTitle_Hin.Visible = False : txtHinCd.Visible = False : lblHinRm.Visible = False : lblTitleDenBnr.Visible = False
            lblTitle_Souko.Visible = False : txtSoukoCd.Visible = False : lblSoukoNm.Visible = False
            lblTitle_Kikan.Visible = False : txtKikanFr.Visible = False : txtKikanTo.Visible = False
            lblTitle_Torihiki.Visible = False : txtTorihikiCd.Visible = False : lblTorihikiRm.Visible = False
            cboDenpyo.Visible = False : Label5.Visible = False : lblFukumu.Text = ""
            lblTitleOrgLot.Visible = False : cboOrgLotNo.Visible = False : lblOrgLotKensuu.Visible = False
        Else
            ' This branch runs when none of the three handled buttons is checked. It hides the
            ' filters and shows the origin-lot combo, its label and its count label.
            lblTitle_Hin.Visible = False : txtHinCd.Visible = False : lblHinRm.Visible = False : lblTitleDenBnr.Visible = False
            lblTitle_Souko.Visible = False : txtSoukoCd.Visible = False : lblSoukoNm.Visible = False
            lblTitle_Kikan.Visible = False : txtKikanFr.Visible = False : txtKikanTo.Visible = False
            lblTitle_Torihiki.Visible = False : txtTorihikiCd.Visible = False : lblTorihikiRm.Visible = False
            cboDenpyo.Visible = False : Label5.Visible = False : lblFukumu.Text = ""
            cboOrgLotNo.Visible = True : lblTitleOrgLot.Visible = True : lblOrgLotKensuu.Visible = True
        End If
        ' Every mode change clears all inputs, including the lot number and origin-lot list, so no
        ' value from one mode carries into another. SelectedIndex 0 needs cboDenpyo to hold at
        ' least one item.
        cboDenpyo.SelectedIndex = 0
        txtHinCd.Text = "" : lblHinRm.Text = ""
        txtSoukoCd.Text = "" : lblSoukoNm.Text = ""
        txtKikanFr.Text = "" : txtKikanTo.Text = ""
        txtLotNo.Text = ""
        txtTorihikiCd.Text = "" : lblTorihikiRm.Text = "" : cboOrgLotNo.Text = ""
        cboOrgLotNo.Items.Clear() : lblOrgLotKensuu.Text = "0件"
        ' The origin-lot combo stays disabled until a lot number is validated.
        cboOrgLotNo.Enabled = False
    End Sub
    Private Sub btnspdSheetDel_Click(sender As Object, e As EventArgs) Handles btnspdSheetDel.Click
        Dim wMsg As String = ""
        Try
            If False = spdMain.Visible Then Exit Try 'スプレッドが非表示の時は何もしない
            Dim idx As Integer = Me.spdMain.ActiveSheetIndex
            ' Sheets 0, 1 and 2 can never be removed, so only sheets at index 3 or above are
            ' deleted.
            If idx > 2 Then
                Me.spdMain.Sheets.RemoveAt(idx)
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf
            wMsg &= st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' LOT連番照会
    ''' </summary>
    Private Function ShowSansyoForLotRenban(ByVal PI_DataLst As List(Of MDL_LZ15_Main.LotInfo), ByRef PO_SelIdx As Integer) As Integer
        ' Returns 0 only when the picker call returns 0. PO_SelIdx is set to 0 first, so a caller
        ' that ignores the result still has a valid index when the list is not empty.
        Dim rtn As Integer = -255
        Dim wMsg As String = ""
        Dim sansyoColstyle As New FK05.gtypFK05ColStyles
        Dim sansyoColData As List(Of FK05.gtypFK05Data) = New List(Of FK05.gtypFK05Data)
        Dim wColData As New FK05.gtypFK05Data '可変保存データ構造体

        Try
            PO_SelIdx = 0

            sansyoColstyle.Initialize()
            ' The first column, the lot serial, stays in place while the other columns scroll.
            sansyoColstyle.FrozenColCnt = 1 '固定列数

            With sansyoColstyle.Col_0
                .Title = "LOT連番"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 80
                .Visible = True

            End With
            With sansyoColstyle.Col_1
                .Title = "LOTNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            With sansyoColstyle.Col_2
                .Title = "入庫日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With

            With sansyoColstyle.Col_3
                .Title = "伝票"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 45
                .Visible = True
            End With

            With sansyoColstyle.Col_4
                .Title = "伝票No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 80
                .Visible = True
            End With

            With sansyoColstyle.Col_5
                .Title = "商品コード"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 150
                .Visible = True
            End With

            With sansyoColstyle.Col_6
                .Title = "商品略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 150
                .Visible = True
            End With

            With sansyoColstyle.Col_7
                .Title = "賞味期限"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            With sansyoColstyle.Col_8
                .Title = "備考"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With


            With sansyoColData
                .Clear()
                ' Each LotInfo becomes one picker row in list order, so the index the picker
                ' returns matches the position in PI_DataLst.
                For idx As Integer = 0 To PI_DataLst.Count - 1
                    wColData.Initialize()
                    wColData.Fld_0 = PI_DataLst(idx).LOT_RENBAN
                    wColData.Fld_1 = PI_DataLst(idx).LOT_NO
                    wColData.Fld_2 = PI_DataLst(idx).INOUT_YMD
                    ' Only a date that is exactly 8 characters long is reformatted with slashes.
                    ' Other lengths, including empty, are shown as stored.
                    If 8 = wColData.Fld_2.Length Then
                        wColData.Fld_2 = Com06.ToYMDFormat(wColData.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    wColData.Fld_3 = PI_DataLst(idx).DEN_BNR_NM
                    wColData.Fld_4 = PI_DataLst(idx).DEN_NO
                    wColData.Fld_5 = PI_DataLst(idx).HIN_CD
                    wColData.Fld_6 = PI_DataLst(idx).HIN_RM
                    wColData.Fld_7 = PI_DataLst(idx).SELL_BY_YMD
                    wColData.Fld_8 = PI_DataLst(idx).BIKOU

                    .Add(wColData)
                Next
            End With

            Dim wForm As Form = Me

            ' The structures built above map one to one: Col_n describes the column that shows
            ' Fld_n.
            If FK05.ShowSansyo(wForm, "LotNo", sansyoColstyle, sansyoColData, PO_SelIdx) <> 0 Then Exit Try

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf
            wMsg &= st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' LOT連番変更
    ''' </summary>
    Private Sub txtLotNo_Validated(sender As Object, e As EventArgs) Handles txtLotNo.Validated
        Dim wMsg As String = ""
        Dim udtLotInfoLst As New List(Of MDL_LZ15_Main.LotInfo)
        Dim wOrgLot As New List(Of String)
        Dim wOrgLotIdx As New List(Of Integer)

        Try
            ' Runs only in FE mode or tree mode, and only after the user has edited the box, so
            ' moving focus through it without a change does not query again.
            If radTrace_FE.Checked = False And radTrace_Tree.Checked = False Then Exit Try
            If txtLotNo.Modified = False Then Exit Try
            ' Clearing the box also clears the selected serial held in lblFukumu and empties the
            ' origin-lot combo.
            If txtLotNo.Text = "" Then
                txtLotNo.Text = "" : lblFukumu.Text = ""
                cboOrgLotNo.DataSource = Nothing : cboOrgLotNo.Items.Clear() : cboOrgLotNo.Enabled = False : lblOrgLotKensuu.Text = "0件"
                Exit Try
            End If
            ' The trimmed text is looked up. A result of 0 means at least one lot-serial record
            ' was found, and any other result goes to the Case Else reset.
            Select Case LotTraceQueries.SeeKLotRenban(txtLotNo.Text.Trim, udtLotInfoLst, wMsg, 0)
                Case 0   '存在OK
                    Dim selIdx As Integer = 0
                    ' With one match, selIdx stays 0. With several, the user picks one and the
                    ' picker's index is used.
                    If 1 < udtLotInfoLst.Count Then
                        ShowSansyoForLotRenban(udtLotInfoLst, selIdx)
                    End If
                    ' The chosen serial is kept in lblFukumu, which GetOrgLot reads on the next
                    ' line.
                    lblFukumu.Text = udtLotInfoLst.Item(selIdx).LOT_RENBAN
                    If True = radTrace_Tree.Checked Then
                        ' If the origin-lot lookup fails, the rest is skipped, and any text in
                        ' wMsg is shown by the Finally block.
                        If 0 <> LotTraceQueries.GetOrgLot(lblFukumu.Text, wOrgLot, wOrgLotIdx, wMsg) Then
                            Exit Try
                        End If
                        With cboOrgLotNo
                            Dim wDspKey As String = ""
                            .DataSource = Nothing
                            .Items.Clear()
                            For idx As Integer = 0 To wOrgLot.Count - 1
                                ' Each entry is shown as the origin lot with its index in
                                ' parentheses, for example "A01(2)", and that index is stored as
                                ' the item's value.
                                wDspKey = wOrgLot(idx) & "(" & wOrgLotIdx(idx) & ")"
                                .AddList(wDspKey, wOrgLotIdx(idx))
                            Next
                            ' After loading, the combo is left disabled and the count label shows
                            ' zero items.
                            .Enabled = False : lblOrgLotKensuu.Text = "0件"
                        End With
                    End If

                Case Else
                    ' An unknown lot number clears the box and the combo. Any message the query
                    ' put in wMsg is shown in Finally.
                    txtLotNo.Text = "" : lblFukumu.Text = ""
                    cboOrgLotNo.DataSource = Nothing : cboOrgLotNo.Items.Clear() : cboOrgLotNo.Enabled = False : lblOrgLotKensuu.Text = "0件"

            End Select
            ' Clearing Modified stops the next Validated event from running the same query again.
            txtLotNo.Modified = False
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf
            wMsg &= st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 元Lot番号変更
    ''' </summary>
    Private Sub cboorgLotNo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboOrgLotNo.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is chosen, which hides every tree.
        Dim idx As Integer = cboOrgLotNo.SelectedIndex
        If Not LotTreeView Is Nothing Then
            ' LotTreeView is indexed in step with the combo items, so it must have at least as
            ' many entries as the combo has items.
            For ith As Integer = 0 To cboOrgLotNo.Items.Count - 1

                If ith = idx Then
                    LotTreeView(ith).Visible = True
                Else
                    LotTreeView(ith).Visible = False
                End If
            Next
        End If

    End Sub

    Private Sub LotTreeView_KeyDown(sender As Object, e As KeyEventArgs)
        Dim wMsg As String = ""
        Dim rtn As Integer
        Dim wPGID As String
        Dim wPGNM As String
        Dim wPGPath As String
        Dim Hd As IntPtr
        Dim wArg As String
        Dim wLoop As Integer
        ' The placeholder TreeView has no selected node, so if no child of pnlTree is visible the
        ' F3 branch exits at once.
        Dim tmpTreeV As New TreeView

        Dim wtagKbn As String = ""
        Dim wtagSeq As Integer = 0
        Try
            ' Each visible child is cast to TreeView, and the last visible one in the collection
            ' is used.
            For Each cont As Control In pnlTree.Controls
                If cont.Visible = True Then
                    tmpTreeV = CType(cont, TreeView)
                End If
            Next
            Select Case e.KeyCode
                Case Keys.F3
                    If tmpTreeV.SelectedNode Is Nothing Then Exit Try
                    ' The node name is expected to be "kind,sequence", such as "5,123". A name
                    ' with no comma is ignored, and a sequence that is not numeric throws in CInt
                    ' and is reported by the catch.
                    Dim tagInfoAry() As String = tmpTreeV.SelectedNode.Name.Split(","c)
                    If tagInfoAry.Length < 2 Then Exit Try
                    wtagKbn = tagInfoAry(0)
                    wtagSeq = CInt(tagInfoAry(1))
                    ' Kind 1 opens purchase entry, 5 opens sales entry and 7 opens stock in/out
                    ' entry. Any other kind opens production entry.
                    Select Case wtagKbn
                        Case "1"

                            ' The user needs edit or view permission for the target program, and
                            ' with neither the key press does nothing.
                            If FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_Sir) = False _
                                And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Sir) = False Then Exit Try

                            wPGID = C_SIR_PGID
                            wPGNM = "仕入入力"
                            wPGPath = m_exePath_Sir
                        Case "5"

                            If FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_Uri) = False _
                                And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Uri) = False Then Exit Try

                            wPGID = C_URI_PGID
                            wPGNM = "売上入力"
                            wPGPath = m_exePath_Uri
                        Case "7"

                            If FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_Nsk) = False _
                                And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Nsk) = False Then Exit Try

                            wPGID = C_NSK_PGID
                            wPGNM = "入出庫入力"
                            wPGPath = m_exePath_Nsk

                        Case Else

                            If FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_Prd) = False _
                                And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Prd) = False Then Exit Try

                            wPGID = C_PRD_PGID
                            wPGNM = "生産入力"
                            wPGPath = m_exePath_Prd
                    End Select

                    ' The form is disabled while the child program starts, and Finally re-enables
                    ' it on every exit path.
                    Me.Enabled = False
                    Me.Cursor = Cursors.WaitCursor

                    '遷移先プログラム起動（常に新規）
                    wArg = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & "0" & " 即時修正" & " " & wtagSeq

                    '起動処理

                    rtn = FK01.FK01_FncCheckHyojiPG(wPGID, Hd, wMsg)
                    ' A negative result from the display check stops here with whatever message
                    ' the call set.
                    If rtn < 0 Then Exit Try

                    ' A result of 15 from the display check shows a warning naming the program and
                    ' stops.
                    If rtn = 15 Then
                        MessageBox.Show(wPGNM + "は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Try
                    Else

                        Dim wEName As String = ""
                        Dim wKinoName As String = ""

                        rtn = FK01.FK01_FncEntry_PGID(wPGID, wEName, wKinoName, wMsg, False)
                        ' A positive result is replaced with a message naming the function in use
                        ' on another terminal. A negative result keeps the message from the call.
                        If rtn <> 0 Then
                            If rtn > 0 Then wMsg = "他の端末で 『" & wKinoName & "』 が起動されているため、" & vbCrLf & "この端末で 『" & wPGNM & "』 を起動することはできません。"
                            Exit Try
                        End If

                        '起動
                        If System.Diagnostics.Process.Start(wPGPath, wArg) Is Nothing Then
                            Dim tmpMsg As String = wMsg
                            wMsg = "プログラムの起動に失敗しました。" & vbCrLf & tmpMsg
                            Exit Try
                        End If
                    End If

                    ' Polls every 100 ms. A result of 15 keeps waiting, and the 51st such result
                    ' ends the loop, about 5.1 seconds in all. A result of 0 ends quietly, and any
                    ' other result ends with whatever wMsg holds.
                    wLoop = 0
                    Do
                        System.Threading.Thread.Sleep(100)
                        rtn = ReadPgHandle(wPGID, wMsg)

                        Select Case rtn
                            Case 0
                                Exit Try

                            Case 15
                                wLoop += 1
                                If wLoop > 50 Then
                                    Exit Do
                                End If

                            Case Else
                                Exit Try

                        End Select
                    Loop
            End Select
            ' Reached after the polling loop ends or when the key is not F3, so the Finally block
            ' always restores the form.
            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf
            wMsg &= st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            ' Restoring Enabled and the cursor here also covers exits that happen before the form
            ' was disabled, where doing so changes nothing.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


#End Region

End Class
