' Builds the detail report in the Spread control and keeps the screen state in step with it.
' AddRowHyo_Meisai appends one block of m_Joken.LineCount rows for each data row. It lays out the
' values by the cell definitions in m_cellList and adds the row's amounts into the four
' _groupTotals accumulators, which AddRowHyo_Kei later reads back into a total block. Both methods
' draw borders through SpdWriteKeisen and share a rule on column 0: detail rows hold the slip
' number there and total rows leave it empty, and the striping in AddRowHyo_Meisai and
' spdMain_AutoSortedColumn depends on it. ShowDataGokei fills the separate summary sheet from the
' first table of _dataSet, and SetJokenFromCtrl, SetCtrlFromJoken and SubChangeMode move
' conditions between m_Joken and the controls and switch the function keys.
Option Explicit On

Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

    '-----------------------------------------------------------------------
    '　機能：帳票用セル定義書構造体
    '-----------------------------------------------------------------------

    '-----------------------------------------------------------------------
    '　機能：モード定数
    '-----------------------------------------------------------------------

    '-----------------------------------------------------------------------
    '　機能：画面情報格納変数
    '-----------------------------------------------------------------------

    '-----------------------------------------------------------------------
    '　機能：シート参照格納変数
    '-----------------------------------------------------------------------

    '-----------------------------------------------------------------------
    '　機能：グループ計格納変数
    '-----------------------------------------------------------------------

    Private Function AddRowHyo_Meisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 on success and keeps -255 when an exception is caught, in which case PO_ErrMsg
        ' holds the message followed by the reflected type and method name; the data row is passed
        ' by reference but only read.
        Dim rtn As Integer = -255
        Try
            PO_ErrMsg = ""

            Dim cel As CellDef
            Dim colNum As Integer
            Dim rowNum As Integer
            Dim wkRowNoS As Integer

            '行追加
            wkRowNoS = m_shtHyo.RowCount
            ' The new block starts at the old row count, so wkRowNoS is its first row; every data
            ' row takes exactly LineCount rows, e.g. with LineCount 2 the third data row lands on
            ' rows 4 and 5.
            m_shtHyo.RowCount = m_shtHyo.RowCount + m_Joken.LineCount

            ' The whole block gets the plain text style first so cells without a field definition
            ' still match; the cell-type switch below then overrides it for aligned and numeric
            ' fields.
            m_shtHyo.Cells(wkRowNoS, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            'データセット
            For intI As Integer = 0 To m_cellList.Count - 1
                cel = m_cellList(intI)

                ' Definitions with an empty field name are skipped, leaving those cells blank in
                ' the text style.
                If cel.fieldNm <> "" Then
                    ' Column 0 of the sheet holds the slip number written at the end of this
                    ' method, so a definition at X = 0 lands in sheet column 1; Y is the row
                    ' offset inside the block, e.g. wkRowNoS 4 and Y 1 give row 5.
                    colNum = cel.pt.X + 1   '表の側がひとつずれてる
                    rowNum = wkRowNoS + cel.pt.Y

                    '2017/08/17  MOD BEGIN
                    Select Case cel.cellType
                        Case enmCellType.RightTxt
                            m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_TEXT_RIGHT
                        Case enmCellType.CenterTxt
                            m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_TEXT_CNTER
                        Case enmCellType.Kin
                            m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_CURRENCY
                        Case enmCellType.Tnk
                            m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_TANKA
                        Case enmCellType.Sur
                            m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_SUR
                        Case enmCellType.Jur
                            m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_JUR
                        Case enmCellType.GaiTnk
                            m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_GAI_TANKA
                        Case enmCellType.GaiKin
                            m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_GAI_KIN
                    End Select
                    '2017/08/17  MOD END

                    Select Case cel.format
                        Case enmOutFormat.day
                            m_shtHyo.Cells(rowNum, colNum).Text = Com06.Com06_DayFmt(Com06.Com06_99toDD(PI_row(cel.fieldNm)))
                        Case Else
                            m_shtHyo.Cells(rowNum, colNum).Value = PI_row(cel.fieldNm)
                    End Select

                End If
            Next

            '集計用金額セット
            For intI As Integer = 0 To 3
                _groupTotals(intI).Sur += CDec(PI_row("SUR"))         '数量
                _groupTotals(intI).Jur += CDec(PI_row("JUR"))         '重量
                _groupTotals(intI).Kin += CDec(PI_row("KIN"))         '金額
                ' The remaining-quantity sum is collected only when the condition asks for it;
                ' otherwise ZanSur is left untouched.
                If m_Joken.NeedZanSyukei = True Then            '残数計
                    _groupTotals(intI).ZanSur += CDec(PI_row("ZAN_SUR"))  '残数量
                End If
                _groupTotals(intI).GaiKin += CDec(PI_row("GAI_KIN"))
            Next intI

            'シートに罫線を引く
            If SpdWriteKeisen(False, wkRowNoS, 0, m_Joken.LineCount, m_shtHyo.ColumnCount, True, False, False, False) < 0 Then
                Exit Function
            End If

            '当伝票の先頭行からは色をつけない
            If m_shtHyo.RowCount > m_Joken.LineCount _
                                    AndAlso m_shtHyo.Cells(wkRowNoS - 1, 0).Text <> "" Then

                If m_shtHyo.Cells(wkRowNoS - 1, 1).BackColor <> gcolorLightBlue Then
                    m_shtHyo.Cells(wkRowNoS, 1, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).BackColor = gcolorLightBlue
                End If

            End If

            'ソートのため伝票Noセット
            For intI As Integer = 0 To m_Joken.LineCount - 1
                m_shtHyo.Cells(wkRowNoS + intI, 0).Text = PI_row("HDATA_NO")
            Next

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString & vbCrLf &
                sf.GetMethod().Name
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Appends one total block for key level PI_KeyNo (0 for the no-key total, 1 to 3 for the
    ''' grouping keys) from the sums held in _groupTotals. Returns 0 when the level is switched off
    ''' as well as after writing; -255 after a caught exception, with the message in PO_ErrMsg.
    ''' </summary>
    Private Function AddRowHyo_Kei(ByVal PI_KeyNo As Integer,
                                   ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Try
            PO_ErrMsg = ""

            'キー無し
            If PI_KeyNo = 0 Then
                If m_Joken.GokeiOn(PI_KeyNo) = False Then
                    rtn = 0
                    Exit Function
                End If
            Else
                If m_Joken.GokeiOn(PI_KeyNo) = False Or
                    m_Joken.ColNm_Key(PI_KeyNo) = "" Then
                    rtn = 0
                    Exit Function
                End If
            End If

            Dim colNum As Integer
            Dim rowNum As Integer
            Dim wkRowNoS As Integer
            Dim cel As CellDef

            'グループ計行追加
            wkRowNoS = m_shtHyo.RowCount
            ' Uses the same block height as a detail block so the cell definitions' Y offsets line
            ' up.
            m_shtHyo.RowCount = m_shtHyo.RowCount + m_Joken.LineCount

            m_shtHyo.Cells(wkRowNoS, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            'データセット
            For intI As Integer = 0 To m_cellList.Count - 1
                cel = m_cellList(intI)

                colNum = cel.pt.X + 1   '表の側がひとつずれてる
                rowNum = wkRowNoS + cel.pt.Y

                ' Only the five summed fields receive values, each with the style matching its
                ' kind; every other defined cell in the block stays empty in the text style.
                Select Case cel.fieldNm
                    Case "SUR"
                        m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_SUR
                        m_shtHyo.Cells(rowNum, colNum).Value = _groupTotals(PI_KeyNo).Sur

                    Case "JUR"
                        m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_JUR
                        m_shtHyo.Cells(rowNum, colNum).Value = _groupTotals(PI_KeyNo).Jur

                    Case "KIN"
                        m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_CURRENCY
                        m_shtHyo.Cells(rowNum, colNum).Value = _groupTotals(PI_KeyNo).Kin

                    Case "ZAN_SUR"
                        m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_SUR
                        m_shtHyo.Cells(rowNum, colNum).Value = _groupTotals(PI_KeyNo).ZanSur

                    Case "GAI_KIN"
                        m_shtHyo.Cells(rowNum, colNum).StyleName = C_STYLENAME_GAI_KIN
                        m_shtHyo.Cells(rowNum, colNum).Value = _groupTotals(PI_KeyNo).GaiKin

                End Select
            Next

            'キー名称
            m_shtHyo.Cells(wkRowNoS + (m_Joken.LineCount - 1), 1).ColumnSpan = 3
            m_shtHyo.Cells(wkRowNoS + (m_Joken.LineCount - 1), 1).Value = New String("　"c, PI_KeyNo) & m_keyNm(PI_KeyNo) & " 計"


            'シートに罫線を引く
            If SpdWriteKeisen(True, wkRowNoS, 0, m_Joken.LineCount, m_shtHyo.ColumnCount, True, False, False, False) < 0 Then
                Exit Function
            End If


            'グループ計の書式設定
            Select Case PI_KeyNo
                Case 1
                    m_shtHyo.Cells(wkRowNoS, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).ForeColor = System.Drawing.Color.Blue
                    m_shtHyo.Cells(wkRowNoS, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).BackColor = Color.Lavender
                Case 2
                    m_shtHyo.Cells(wkRowNoS, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).ForeColor = System.Drawing.Color.Green
                    m_shtHyo.Cells(wkRowNoS, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).BackColor = Color.Lavender
                Case 3
                    m_shtHyo.Cells(wkRowNoS, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).ForeColor = System.Drawing.Color.Firebrick
                    m_shtHyo.Cells(wkRowNoS, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).BackColor = Color.Lavender
                Case Else
                    m_shtHyo.Cells(wkRowNoS, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).BackColor = gcolorGokeiBack
                    m_shtHyo.Cells(wkRowNoS, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).ForeColor = gcolorGokeiFore
            End Select


            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString & vbCrLf &
                sf.GetMethod().Name
        End Try

        Return rtn

    End Function

    'データ表示
    Private Function ShowDataGokei() As Integer

        ' Shows the summary sheet bound to the first table of _dataSet, renames or hides the key
        ' columns by the current condition, and styles the last row as the grand total. Returns 0
        ' on success; after an exception it shows the message box itself and returns -255.
        Dim rtn As Integer = -255
        Dim errMSG As String = ""
        Try
            ' Clearing the rows before binding drops whatever the previous search left in the
            ' sheet.
            m_shtSum.RowCount = 0

            'グループ計格納変数初期化
            _groupTotals(0).Initialize()

            Dim dt As DataTable = _dataSet.Tables(0)
            m_shtSum.DataSource = _dataSet.Tables(0)


            '項目名
            m_shtSum.ColumnHeader.Rows(0).Height = 21
            m_shtSum.ColumnHeader.Cells(0, 1).Text = m_Joken.Key(1)

            ' Each grouping key owns a pair of columns (1-2, 3-4, 5-6); an empty key hides its
            ' pair, while key 1's pair is always shown.
            If m_Joken.Key(2) = "" Then
                m_shtSum.Columns(3).Visible = False
                m_shtSum.Columns(4).Visible = False
            Else
                m_shtSum.Columns(3).Visible = True
                m_shtSum.Columns(4).Visible = True
                m_shtSum.ColumnHeader.Cells(0, 3).Text = m_Joken.Key(2)
            End If
            If m_Joken.Key(3) = "" Then
                m_shtSum.Columns(5).Visible = False
                m_shtSum.Columns(6).Visible = False
            Else
                m_shtSum.Columns(5).Visible = True
                m_shtSum.Columns(6).Visible = True
                m_shtSum.ColumnHeader.Cells(0, 5).Text = m_Joken.Key(3)
            End If

            '列幅 - 表示幅
            For i As Integer = 1 To 6
                m_shtSum.Columns(i).Width = m_shtSum.Columns(i).GetPreferredWidth()
            Next
            '金額は固定幅を指定
            m_shtSum.Columns(7).Width = 110
            m_shtSum.Columns(8).Width = 110

            '表示形式
            m_shtSum.Cells(0, 1, m_shtSum.RowCount - 1, 6).StyleName = C_STYLENAME_TEXT

            ' In remaining mode the two value columns are headed as remaining quantity and
            ' remaining amount; the styles applied are the same in both modes.
            If m_Joken.NouhinState = enmJokenNouhin.Zan Then
                m_shtSum.ColumnHeader.Cells(0, 7).Text = "残数量"
            Else
                m_shtSum.ColumnHeader.Cells(0, 7).Text = "数量"
            End If

            m_shtSum.Cells(0, 7, m_shtSum.RowCount - 1, 7).StyleName = C_STYLENAME_SUR
            If m_Joken.NouhinState = enmJokenNouhin.Zan Then
                m_shtSum.ColumnHeader.Cells(0, 8).Text = "残金額"
            Else
                m_shtSum.ColumnHeader.Cells(0, 8).Text = "金額"
            End If

            m_shtSum.Cells(0, 8, m_shtSum.RowCount - 1, 8).StyleName = C_STYLENAME_CURRENCY

            'グループ背景色
            For colIdx As Integer = 0 To m_shtSum.RowCount - 1
                If CInt(m_shtSum.Cells(colIdx, 0).Value) = 1 Then
                    m_shtSum.Cells(colIdx, 0, colIdx, m_shtSum.ColumnCount - 1).BackColor = gcolorLightBlue
                End If
            Next

            '行固定
            m_shtSum.FrozenTrailingRowCount = 1
            m_shtSum.Cells(m_shtSum.RowCount - 1, 0, m_shtSum.RowCount - 1, m_shtSum.ColumnCount - 1).BackColor = gcolorGokeiBack
            m_shtSum.Cells(m_shtSum.RowCount - 1, 0, m_shtSum.RowCount - 1, m_shtSum.ColumnCount - 1).ForeColor = gcolorGokeiFore


            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMSG = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString & vbCrLf &
                sf.GetMethod().Name
        Finally
            If errMSG <> "" Then
                MessageBox.Show(errMSG, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    '-----------------------------------------------------------------------
    '　機能：シートに罫線を引く
    '　引数：PI_TopRow        In     Integer     PrintRange開始行
    '　引数：PI_LeftCol       In     Integer     PrintRange開始列
    '　引数：PI_RowCount      In     Integer     PrintRange行数
    '　引数：PI_ColCoount     In     Integer     PrintRange列数
    '　戻値：ステータス       Integer            0:正常　-255:ERROR
    '-----------------------------------------------------------------------
    Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean,
                                    ByVal PI_TopRow As Integer,
                                    ByVal PI_LeftCol As Integer,
                                    ByVal PI_RowCount As Integer,
                                    ByVal PI_ColCoount As Integer,
                                    ByVal PI_LineTop As Boolean,
                                    ByVal PI_LineLeft As Boolean,
                                    ByVal PI_LineRight As Boolean,
                                    ByVal PI_LineBottom As Boolean) As Integer

        ' The four side flags choose which outer edges get a double line, and PI_Kei only affects
        ' the bottom edge. Returns 0 on success and -255 after an exception, which is already
        ' shown in a message box before returning, so callers only test for a negative result.
        Dim rtnCD As Integer = -255
        Dim errMSG As String = ""
        Try

            Dim borderTop As FarPoint.Win.ComplexBorderSide = Nothing
            Dim borderLeft As FarPoint.Win.ComplexBorderSide = Nothing
            Dim borderRight As FarPoint.Win.ComplexBorderSide = Nothing
            Dim borderBottom As FarPoint.Win.ComplexBorderSide = Nothing
            ' Borders go to the active sheet of spdMain, and the range is given as top row, left
            ' column, row count and column count.
            Dim sheet As FarPoint.Win.Spread.SheetView = Me.spdMain.ActiveSheet
            Dim range As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

            '罫線描画位置指定
            If PI_LineTop = True Then
                borderTop = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
            End If
            If PI_LineLeft = True Then
                borderLeft = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
            End If
            If PI_LineRight = True Then
                borderRight = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
            End If
            ' A bottom edge is drawn only for detail blocks; total blocks never get one even when
            ' it is requested.
            If PI_LineBottom = True AndAlso PI_Kei = False Then
                borderBottom = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
            End If

            '外枠
            sheet.SetOutlineBorder(range, New FarPoint.Win.ComplexBorder(borderLeft, borderTop, borderRight, borderBottom))

            '内線
            Dim border As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine)
            ' Only the left side is supplied for the interior, so inner lines are thin and drawn
            ' on that side alone.
            sheet.SetInsideBorder(range, New FarPoint.Win.ComplexBorder(border, Nothing, Nothing, Nothing))

            rtnCD = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMSG = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString & vbCrLf &
                sf.GetMethod().Name
        Finally
            If errMSG <> "" Then
                MessageBox.Show(errMSG, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtnCD

    End Function

    Private Sub SetCtrlFromJoken()

        ' Copies the saved condition in m_Joken back onto the screen. Combos are matched through
        ' FK04_GetComboSelectIndex, and each code box runs CdCheck right after its text is set. An
        ' exception is shown in a message box, and the controls after the failing one keep their
        ' previous contents.
        Dim errMSG As String = ""
        Try

            With m_Joken

                FK04.FK04_GetComboSelectIndex(cboKey1, .Key(1), True, 0, 0)
                FK04.FK04_GetComboSelectIndex(cboKey2, .Key(2), True, 0, 0)
                FK04.FK04_GetComboSelectIndex(cboKey3, .Key(3), True, 0, 0)

                txtSirskCd.Text = .SirskCd
                txtSirskCd.CdCheck()

                txtHinCdFr.Text = .HinCdFr
                txtHinCdFr.CdCheck()
                txtHinCdTo.Text = .HinCdTo
                txtHinCdTo.CdCheck()

                FK04.FK04_GetComboSelectIndex(BusinessCombo, .JigyouCd, True, 0, 0)
                txtTanCd.Text = .TanCd
                txtTanCd.CdCheck()

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMSG = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString & vbCrLf &
                sf.GetMethod().Name
        Finally
            If errMSG <> "" Then
                MessageBox.Show(errMSG, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub SetJokenFromCtrl()

        ' Does the reverse of SetCtrlFromJoken, trimming the four date boxes but not the code
        ' boxes. Fields are assigned in order, so when a combo has no selected item the exception
        ' stops the copy: earlier fields keep their new values and later ones keep their old.
        Dim errMSG As String = ""
        Try

            With m_Joken

                .Key(1) = cboKey1.SelectedItem.Text
                .Key(2) = cboKey2.SelectedItem.Text
                .Key(3) = cboKey3.SelectedItem.Text

                .DenYmdFr = Trim(txtDenYmdFr.Text)
                .DenYmdTo = Trim(txtDenYmdTo.Text)
                .MeiNoukiYmdFr = Trim(DeliveryDateFrom.Text)
                .MeiNoukiYmdTo = Trim(DeliveryDateTo.Text)

                .SirskCd = txtSirskCd.Text
                .HinCdFr = txtHinCdFr.Text
                .HinCdTo = txtHinCdTo.Text

                ' The business code comes from the item's Tag, while the three keys take the
                ' display text.
                .JigyouCd = BusinessCombo.SelectedItem.Tag
                .TanCd = txtTanCd.Text

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMSG = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString & vbCrLf &
                sf.GetMethod().Name
        Finally
            If errMSG <> "" Then
                MessageBox.Show(errMSG, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-----------------------------------------------------------------------
    '　機能：画面モード制御
    '　引数：PI_Mode        In     MyMode       画面モード
    '-----------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Sets function-key states and focus for the requested mode: InitErr hides pnl1 and
        ' disables F5 to F11, Init shows pnl1 with only F9 enabled, and Hyoji enables F9 to F11
        ' and shows spdMain.
        Dim errMSG As String = ""
        Try

            Select Case PI_Mode

                Case MyMode.InitErr
                    'Unit Init
                    Me.pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)        '挿入
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)        '削除
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)        '複写
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)        '検索
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)        '選択実行
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)       '詳細設定
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)       '限定検索

                Case MyMode.Init
                    '-----------------------------------------------------------------------
                    '　初期表示ボタン制御
                    '-----------------------------------------------------------------------
                    'Unit Init
                    Me.pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      'F5　挿入
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      'F6　削除
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      'F7　複写
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      'F8　検索
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)        'F9　選択実行
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     'F10　詳細設定
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     'F11　限定検索
                    Me.ActiveControl = cboJoken

                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      'F5　挿入
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      'F6　削除
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      'F7　複写
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      'F8　検索
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)       'F9　選択実行
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)      'F10　詳細設定
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)      'F11　限定検索
                    'Spread表示
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain
                Case Else
                    ' An unknown mode is reported through the message box in Finally instead of
                    ' raising an exception.
                    errMSG = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & _
                        "  SubChangeModeプロシージャ"
            End Select

            ' Reached for every mode value that did not throw, including the unknown case above.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMSG = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString & vbCrLf &
                sf.GetMethod().Name
        Finally
            If errMSG <> "" Then
                MessageBox.Show(errMSG, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '2017/08/17  ADD BEGIN
    Private Sub spdMain_AutoSortedColumn(sender As Object, e As FarPoint.Win.Spread.AutoSortedColumnEventArgs) Handles spdMain.AutoSortedColumn


        ' After an auto-sort the blocks are out of their built order, so stripes are recomputed
        ' from the top. Rows with an empty column 0 (total blocks) are skipped and keep their
        ' colors. A slip row at the top or right after a total row starts white; otherwise it
        ' takes the opposite of the column-1 color of the row above. Each pass paints LineCount
        ' rows from the current row, so later passes repaint earlier ones and a row's final color
        ' comes from its own pass.
        For rowidx As Integer = 0 To m_shtHyo.RowCount - 1
            If m_shtHyo.Cells(rowidx, 0).Text <> "" Then
                If rowidx = 0 Then
                    m_shtHyo.Cells(rowidx, 1, rowidx + m_Joken.LineCount - 1, m_shtHyo.ColumnCount - 1).BackColor = Color.White
                Else
                    If m_shtHyo.Cells(rowidx - 1, 0).Text = "" Then
                        m_shtHyo.Cells(rowidx, 1, rowidx + m_Joken.LineCount - 1, m_shtHyo.ColumnCount - 1).BackColor = Color.White
                    Else
                        If m_shtHyo.Cells(rowidx - 1, 1).BackColor <> gcolorLightBlue Then
                            m_shtHyo.Cells(rowidx, 1, rowidx + m_Joken.LineCount - 1, m_shtHyo.ColumnCount - 1).BackColor = gcolorLightBlue
                        Else
                            m_shtHyo.Cells(rowidx, 1, rowidx + m_Joken.LineCount - 1, m_shtHyo.ColumnCount - 1).BackColor = Color.White
                        End If
                    End If
                End If
            End If
        Next


    End Sub
    '2017/08/17  ADD END

End Class
