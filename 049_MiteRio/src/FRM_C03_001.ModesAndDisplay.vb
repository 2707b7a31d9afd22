' Drives the mode changes of a numbering-management master screen. Key-input mode asks for a
' voucher category. Data-input mode reads that category's master into m_SaiOld, copies it to
' m_SaiNew, fills the header controls and the spreadsheet, and then switches mode. SubModeDataInp
' calls, in order, HensuuClear_On_DataInput, ErrCheck_1, the header transfer and SetSpdFromList,
' and it calls SubChangeMode only if every step succeeds. Shared state includes m_GamenKyoka
' permissions, the current cell and editor (m_curRow, m_curCol, m_curEditor) and the field layout
' m_SpdInfo. ShowSetumei supplies guidance text, and ReSetSpdFromList refreshes only flagged rows.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Imports GrapeCity.Win.Input
Imports System.Data.SqlClient
Imports FarPoint.CalcEngine
Imports System.Collections.Generic
Imports Microsoft.VisualBasic.FileIO



Partial Public Class FRM_C03_001
    Inherits FRM_COM01_001

#Region "定数宣言"

#End Region

#Region "変数宣言"

    '並び位置を記憶 ※必要な場合にコメントを外す

    '対象セル ※必要な場合にコメントを外す


    '---------------------------------------------------------------


#End Region


#Region "フォームコントロールイベントプロシージャ"

#End Region


#Region "フォームメソッド"

    ''' <summary>
    ''' Writes guidance for the focused control or cell into lblSetumei. Known control names are
    ''' matched directly, and any other name is treated as a spreadsheet cell. The label is blanked
    ''' first, so F7 to F11 and any field index not listed leave it empty.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        lblSetumei.Text = ""


        Select Case PI_CtrlName

            Case "cboDenBnr"
                lblSetumei.Text = "【伝票分類】対象の伝票分類をリストから選択します"
            Case "cboSaibanhou"
                lblSetumei.Text = "【採番方法】リストから選択します。運用途中での変更は望ましくありません"
            Case "txtEiqNo"
                lblSetumei.Text = "【永久連番】採番方法が永久連番の場合のみ有効です。訂正入力すると伝票Noが不連続になります"
            Case "btnF5"
                lblSetumei.Text = "【更新】採番管理マスタの更新を行います。最終的にこのボタンを押さない限り、システムには反映されません"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票分類指定に戻ります"
            ' These buttons are matched so that they do not fall into the spreadsheet branch, and
            ' they leave the label blank.
            Case "btnF7", "btnF8", "btnF9", "btnF10", "btnF11"
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            Case Else
                Dim iFldIdx As Integer, iTmpIdx As Integer = 0
                ' Maps the row and column to a field index through m_SpdInfo. Field 0 is the
                ' settlement date, 1 is the yearly counter and 2 to 13 are the monthly counters,
                ' in the same order SetSpdFromList writes them.
                SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, iFldIdx, iTmpIdx)
                Select Case iFldIdx
                    Case 0 '決算年月日
                        lblSetumei.Text = "【決算年月日】この項目は入力できません"
                    Case 1 '年次連番
                        lblSetumei.Text = "【年次連番】採番方法が年次の場合のみ有効です。訂正入力すると伝票Noが不連続になります"
                    ' Twelve fields, 2 to 13, match TUKI_NO_1 to TUKI_NO_12, so they share one
                    ' message.
                    Case 2 To 13 '月次連番
                        lblSetumei.Text = "【月次連番】採番方法が月次の場合のみ有効です。訂正入力すると伝票Noが不連続になります"
                End Select
        End Select
    End Sub


    'モード定義
    Private Sub SubModeKeyInp()
        ' 終了処理
        Dim strErrMsg As String = ""
        Dim curCtl As Control = Nothing
        Try
            ' Resets the category choice before switching, so key-input mode always starts from
            ' the first list entry.
            cboDenBnr.SelectedIndex = 0 '伝票分類
            curCtl = cboDenBnr
            SubChangeMode(MyMode.KeyInp)

            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Focus errors are swallowed here so that any message collected in the Try block is
            ' still shown below.
            Try
                ' A control can only take focus on a visible form, so the form is shown before
                ' focusing.
                Me.Show()
                If curCtl IsNot Nothing AndAlso curCtl.Enabled = True Then
                    curCtl.Focus()
                Else
                    ' Fallback when the category combo cannot take focus: moves to the next
                    ' tab-stop control after pnlKey.
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                curCtl = Nothing
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Enters data-input mode for the selected category. Any step that fails leaves through Exit
    ''' Try before SubChangeMode, so the mode does not change and the collected message is shown in
    ''' Finally.
    ''' </summary>
    Private Sub SubModeDataInp()
        ' 終了処理
        Dim strErrMsg As String = ""
        Dim curCtl As Control = Nothing
        Try
            ' Blocks user input while loading; Finally re-enables the form on every path,
            ' including errors.
            Me.Enabled = False
            HensuuClear_On_DataInput()
            m_SaiOld.Initialize()

            ' Must run after HensuuClear_On_DataInput, because that method reinitialises
            ' m_GamenKyoka and would undo this downgrade.
            If m_Kengen.Edit = False Then
                'フォームレベルの編集権限が無い場合
                m_GamenKyoka.EditValue = False
                m_GamenKyoka.DbKousin = False
            End If

            '採番管理マスタ読込
            If ErrCheck_1(curCtl, strErrMsg) <> 0 Then
                Exit Try
            End If

            '上部移送
            With m_SaiNew
                ' 採番方法を探してそれを選択
                cboSaibanhou.SelectedIndex = .SAIBANHOU

                ' For category tag "B", only the permanent serial method stays visible among items
                ' 1 onward, and item 0 is never hidden. The other branch restores every item,
                ' because hidden items would otherwise stay hidden on the next load.
                If cboDenBnr.SelectedItem.Tag.ToString = "B" Then
                    For i = 1 To cboSaibanhou.Items.Count - 1
                        If CInt(cboSaibanhou.Items(i).Tag) <> FKDef.genmSaibanHou.EikyuRenban Then cboSaibanhou.Items(i).Visible = False '永久は使用不可
                    Next
                Else
                    For i = 1 To cboSaibanhou.Items.Count - 1
                        cboSaibanhou.Items(i).Visible = True
                    Next
                End If

                ' Shows the loaded permanent serial number; lblMaxNo displays the input's upper
                ' bound next to it.
                txtEiqNo.Value = .EIQ_NO
                lblMaxNo.Text = CStr(txtEiqNo.orgMaxValue)
            End With

            '下部Spread移送
            If SetSpdFromList(m_SaiNew.Ko, strErrMsg) <> 0 Then
                Exit Try
            End If


            ' Reached only when both the master read and the spreadsheet fill returned 0.
            SubChangeMode(MyMode.DataInp)

            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            Me.Enabled = True
            Try
                If curCtl IsNot Nothing AndAlso curCtl.Enabled = True Then
                    curCtl.Focus()
                Else
                    ' Fallback focus target in data-input mode is the first tab-stop control after
                    ' pnlHd.
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                curCtl = Nothing
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles a return to key input. Only data-input mode does anything. When btnF5 is enabled,
    ''' the user must confirm the discard. Answering No exits with curCtl still Nothing, so focus
    ''' goes to the pnlHd fallback and the mode stays the same.
    ''' </summary>
    Private Sub SubModeInit()
        ' 終了処理
        Dim strErrMsg As String = ""
        Dim curCtl As Control = Nothing
        Try
            ' m_Mode holds the mode last set by SubChangeMode.
            Select Case m_Mode 'イベントで遷移後

                Case MyMode.DataInp
                    ' （実行中ボタン制御 要素なので、実行ボタンで判断）
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("入力内容を破棄し、伝票分類指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Try
                        End If
                    End If
                    SubChangeMode(MyMode.KeyInp)
                    curCtl = cboDenBnr

            End Select
            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            Try
                If curCtl IsNot Nothing AndAlso curCtl.Enabled = True Then
                    curCtl.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                curCtl = Nothing
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try
    End Sub


    ''' <summary>
    ''' Clears per-load state: enables the header panel and resets its modified flags, forgets the
    ''' current cell (-1/-1), releases the editor, removes all rows, and reinitialises permissions
    ''' and m_SaiNew.
    ''' </summary>
    Private Sub HensuuClear_On_DataInput()
        Dim strErrMsg As String = ""
        Try

            SetChildCtrlEnabled(pnlHd, True)
            InitChildCtrlModified(New Control() {pnlHd})

            m_curRow = -1
            m_curCol = -1
            ' The floating editor is hidden before its reference is dropped, so it does not stay
            ' visible over rows removed below.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If


            spd1_Main.RowCount = 0
            m_GamenKyoka.Initialize()
            m_SaiNew.Initialize()

            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 on success. It returns -255 on any failure, because the preset value stays when
    ''' GoTo EndEdit or an exception skips the assignment of 0. PO_FocusCtl is set to cboDenBnr only
    ''' when the read fails.
    ''' </summary>
    Private Function ErrCheck_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer

        ErrCheck_1 = -255
        Try

            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            Dim iRet As Integer

            '採番管理マスタ読込
            iRet = m_clsSaiban.GetOneMst(cboDenBnr.SelectedItem.Tag.ToString, m_SaiOld, PO_ErrMsg)
            If iRet <> 0 Then
                PO_FocusCtl = cboDenBnr
                ' Return code 15 from GetOneMst gets a fixed not-found message; other codes keep
                ' the message GetOneMst wrote.
                If iRet = 15 Then
                    PO_ErrMsg = "指定された伝票分類のデータは採番管理マスタに存在しません。"
                End If
                GoTo EndEdit
            End If

            '採番管理マスタコピー
            iRet = m_clsSaiban.CopyOyaStruct(m_SaiOld, m_SaiNew, PO_ErrMsg)
            If iRet <> 0 Then
                PO_ErrMsg = "採番管理マスタ構造体のコピーに失敗しました。" & vbCrLf &
                            PO_ErrMsg
                GoTo EndEdit
            End If



            ErrCheck_1 = 0
            Exit Try
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        End Try
' Both failure jumps land here and return the preset -255.
EndEdit:

    End Function

    ''' <summary>
    ''' Writes one record per block of .DanSuu rows; record i starts at row i*.DanSuu, and each
    ''' field goes to start + .Dan, column .Retu. For example, with DanSuu 2 and a field whose Dan
    ''' is 1, record 3 writes to row 7. Returns 0 on success and -255 on exception.
    ''' </summary>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of CLS_C03_Saiban.gtypSaibanKo), ByRef PO_ErrMsg As String) As Integer
        SetSpdFromList = -255

        Try
            PO_ErrMsg = ""

            ' Clears existing rows so that repeated calls do not append to the old content.
            spd1_Main.RowCount = 0

            Dim i As Integer, idx As Integer
            With m_SpdInfo
                For i = 0 To PI_Bd.Count - 1
                    SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, spd1_Main.RowCount, SpdComm2.cellBorderType.Meisai_Top)
                    idx = i * .DanSuu

                    With .Fld(0)
                        SpdComm.SetCellValue_Date(spd1_Main, idx + .Dan, .Retu, Com06_99toDD(PI_Bd(i).SETL_YMD))
                    End With
                    With .Fld(1)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).NEN_NO)
                    End With
                    With .Fld(2)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_1)
                    End With
                    With .Fld(3)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_2)
                    End With
                    With .Fld(4)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_3)
                    End With
                    With .Fld(5)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_4)
                    End With
                    With .Fld(6)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_5)
                    End With
                    With .Fld(7)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_6)
                    End With
                    With .Fld(8)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_7)
                    End With
                    With .Fld(9)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_8)
                    End With
                    With .Fld(10)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_9)
                    End With
                    With .Fld(11)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_10)
                    End With
                    With .Fld(12)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_11)
                    End With
                    With .Fld(13)
                        SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_12)
                    End With
                    With .Fld(14)
                        ' Field 14 is a check cell that starts False; ReSetSpdFromList uses it to
                        ' pick which records to refresh.
                        SpdComm.SetCellValue_Boolean(spd1_Main, idx + .Dan, .Retu, False)

                    End With

                Next

            End With

            ' Without edit permission, every displayed column up to ColCnt_Dsp-1 is locked and
            ' marked as skipped. Otherwise, cell states follow the selected numbering method's
            ' tag.
            If m_GamenKyoka.EditValue = False Then
                With spd1_Main
                    If .RowCount > 0 Then

                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        SpdComm.SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                End With
            Else
                SpdSetCellState_AllLine(cboSaibanhou.SelectedItem.Tag)

            End If

            If spd1_Main.RowCount > 0 Then
                With spd1
                    With .ActiveSheet
                        Dim iRow As Integer = 0, ICol As Integer = 0
                        ' Starts the active cell past any frozen area; for example, no frozen rows
                        ' and one frozen column give cell (0,1).
                        If .FrozenRowCount > 0 Then iRow = .FrozenRowCount
                        If .FrozenColumnCount > 0 Then ICol = .FrozenColumnCount
                        .SetActiveCell(iRow, ICol)
                    End With

                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                End With


                '○隠しヘッダボタンクリック後の選択セル位置  ※必要な場合にコメントを外す
                With spd1
                    ' The first editable cell searched from (0,0) then replaces that position and
                    ' is stored in m_curRow and m_curCol for later editing.
                    SpdComm2.SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                End With

                ' Shows the editor on that cell without taking focus and without automatic lookup,
                ' so focus stays with the header set in SubModeDataInp.
                ShowEditor(m_curRow, m_curCol, PI_EditorFocus:=False, PI_AutoSansyo:=False)
            End If

            SetSpdFromList = 0

            Exit Try
        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name


        End Try


    End Function

    ''' <summary>
    ''' Refreshes only records whose field-14 check is True, copying values from PI_Bd and clearing
    ''' the check. The settlement date (field 0) is not rewritten. It assumes PI_Bd index i matches
    ''' the block layout that SetSpdFromList produced.
    ''' </summary>
    Private Function ReSetSpdFromList(ByVal PI_Bd As List(Of CLS_C03_Saiban.gtypSaibanKo), ByRef PO_ErrMsg As String) As Integer
        ReSetSpdFromList = -255

        Try
            PO_ErrMsg = ""

            ' An empty sheet counts as success, with nothing to refresh.
            If spd1_Main.RowCount = 0 Then
                ReSetSpdFromList = 0
                GoTo EndEdit
            End If

            Dim i As Integer, idx As Integer
            With m_SpdInfo
                For i = 0 To PI_Bd.Count - 1

                    idx = i * .DanSuu
                    If SpdComm.GetCellValue_Boolean(spd1_Main, idx + .Fld(14).Dan, .Fld(14).Retu) = True Then
                        ' Colours the row header of the block's first row to mark the record as
                        ' refreshed.
                        spd1_Main.RowHeader.Rows(idx).BackColor = gcolorLabelBack
                        With .Fld(1)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).NEN_NO)
                        End With
                        With .Fld(2)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_1)
                        End With
                        With .Fld(3)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_2)
                        End With
                        With .Fld(4)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_3)
                        End With
                        With .Fld(5)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_4)
                        End With
                        With .Fld(6)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_5)
                        End With
                        With .Fld(7)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_6)
                        End With
                        With .Fld(8)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_7)
                        End With
                        With .Fld(9)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_8)
                        End With
                        With .Fld(10)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_9)
                        End With
                        With .Fld(11)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_10)
                        End With
                        With .Fld(12)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_11)
                        End With
                        With .Fld(13)
                            SpdComm.SetCellValue_Integer(spd1_Main, idx + .Dan, .Retu, PI_Bd(i).TUKI_NO_12)
                        End With
                        With .Fld(14)
                            SpdComm.SetCellValue_Boolean(spd1_Main, idx + .Dan, .Retu, False)

                        End With
                    End If
                Next

            End With


            ReSetSpdFromList = 0

            Exit Try
        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name


        End Try
' Reached only from the empty-sheet case, which already set the result to 0.
EndEdit:


    End Function


#End Region


#Region "内部定義関数"
#End Region


End Class
