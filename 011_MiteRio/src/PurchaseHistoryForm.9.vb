' Shows the detail lines of one history entry in the FarPoint Spread grid spd1_Main and lets the
' user page between entries. The list m_Rireki and the index m_nRirekiPos are shared state:
' SubMoveBtnSyori moves the index and then calls RefreshRireki, and SpdResizeRowCount sizes the
' grid from the entry at that index. SetSpdFromList calls SpdResizeRowCount first, then writes
' each detail into a block of m_SpdInfo.DanSuu rows, placing each field at the row offset and
' column in m_SpdInfo.Fld. The worker functions return 0 on success and -255 on failure, with the
' text in a ByRef message; the button and link handlers show such text in a message box.
Option Explicit On
Option Strict On

Imports FarPoint.Win.Spread

Imports SpdComm2

Partial Public Class PurchaseHistoryForm
    Inherits FRM_COM01_001

    Private Const C_HD_PANEL_HEIGHT As Integer = 21

    Private Enum MyMode
        InitErr = 0
        KeyInp = 1
        RirekiDsp = 2
        QuickDsp = 3
    End Enum

    Private Enum bgKickResult
        Ok = 0
        Err = 1
    End Enum
    Private Structure typBgKickInfo
        Public TaskType As bgKickType
        Public TagerPdId As String
        Public ExeFullPath As String
        Public ExeCmdLine As String
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String

        ''' <summary>
        ''' Resets every member to its empty value: TaskType to Empty, each string to "", and both
        ''' flags to False.
        ''' </summary>
        Public Sub Initialize()
            Me.TaskType = bgKickType.Empty
            Me.TagerPdId = ""
            Me.ExeFullPath = ""
            Me.ExeCmdLine = ""
            Me.IsEntryOk = False
            Me.IsKickOk = False
            Me.ErrMsg = ""
        End Sub
    End Structure
    Private Enum bgKickType
        Empty = 0
    End Enum

    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    ''' <summary>
    ''' Indexes m_SpdInfo.Fld, the per-field layout table. Display fields run from 0 to 31, so
    ''' Count_Dsp is 32. Dummy shares the value 32, and Count_All is 33.
    ''' </summary>
    Private Enum FieldId
        HTU_NO = 0
        HLINE_NO = 1
        DENKU_RM = 2
        HIN_CD = 3
        HIN_NM1 = 4
        KIKAKU = 5
        SOUKO_CD = 6
        SOUKO_RM = 7
        LOT_NO = 8
        LOT_RENBAN = 9
        SELL_BY_YMD = 10
        G_TANKA_FL = 11
        IRI_SUR = 12
        CASE_SUR = 13
        JUR = 14
        JUR_TANI_NM = 15
        SUR = 16
        TANI_NM = 17
        GAI_TANKA = 18
        GAI_KIN = 19
        HAIFU_TANKA = 20
        TANKA = 21
        KIN = 22
        BIKOU = 23
        BIKOU2 = 24
        JYU_NO = 25
        JLINE_NO = 26
        CHECK_MK = 27
        KAZEI_RM = 28
        HAIFUGO_KIN = 29
        HAIFU_KIN = 30
        TRADE_COST_FL = 31
        Count_Dsp = 32
        Dummy = 32
        Count_All = 33
    End Enum

    ''' <summary>
    ''' Writes one grid row block per detail in PI_Bd. Detail nDataIdx starts at row
    ''' nDataIdx*DanSuu, and a field lands at row Dan plus that base, in column Retu. For example,
    ''' with DanSuu 2, detail 3 and a field with Dan 1, the cell is row 7. Returns 0 when every
    ''' detail is written. Returns -255 if the resize fails or any step throws; PO_ErrMsg then holds
    ''' the reason.
    ''' </summary>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of DetailEntry), ByVal PI_TukaCd As String, ByRef PO_ErrMsg As String) As Integer
        ' The failure code is set first, so an Exit Try or an exception leaves -255 as the result.
        SetSpdFromList = -255

        Dim nTukaIdx As Integer = -1
        Dim nCurrTanketa As Integer = 0
        Dim nCurrKingaku As Integer = 0
        With m_SpdInfo
            Try
                PO_ErrMsg = ""
                ' Takes the decimal places for unit prices and amounts from the currency list. If
                ' PI_TukaCd is not found, the index stays -1 and both counts remain 0.
                nTukaIdx = MDL_FK25.FK25_GetTukaIdx(_tukaList, PI_TukaCd)
                If nTukaIdx >= 0 Then
                    With _tukaList(nTukaIdx)
                        nCurrTanketa = .TANKA_KETA
                        nCurrKingaku = .KIN_KETA
                    End With
                End If
                ' The grid must be resized before writing so every addressed cell exists. The size
                ' comes from m_Rireki(m_nRirekiPos).Details.Count, not from PI_Bd.Count, so the
                ' caller must pass that entry's list or one of the same length.
                If SpdResizeRowCount(PO_ErrMsg) <> 0 Then
                    Exit Try
                End If

                For nDataIdx As Integer = 0 To PI_Bd.Count - 1
                    Dim nBaseSpdRow As Integer = nDataIdx * .DanSuu

                    ' The cell type is cast to CurrencyCellType, which assumes the layout built
                    ' that cell as currency. Otherwise the cast throws and the catch reports it.
                    ' Decimal places are set here, before the value is written below.
                    With .Fld(FieldId.GAI_TANKA)
                        CType(Me.spd1_Main.Cells(.Dan + nBaseSpdRow, .Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = nCurrTanketa
                    End With
                    With .Fld(FieldId.GAI_KIN)
                        CType(Me.spd1_Main.Cells(.Dan + nBaseSpdRow, .Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = nCurrKingaku
                    End With

                    ' The row header of the block's first row shows the detail's line number.
                    Me.spd1_Main.RowHeader.Cells(nBaseSpdRow, 0).Value = PI_Bd(nDataIdx).LINE_NO

                    With .Fld(FieldId.DENKU_RM)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).DENKU_RM, False)
                    End With
                    With .Fld(FieldId.HTU_NO)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).HTU_NO, False)
                    End With
                    With .Fld(FieldId.HLINE_NO)
                        Dim strHLineNo As String = ""
                        ' A line number of 0 is shown as a blank cell rather than "0".
                        If PI_Bd(nDataIdx).HLINE_NO <> 0 Then
                            strHLineNo = CStr(PI_Bd(nDataIdx).HLINE_NO)
                        End If
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, strHLineNo, False)
                    End With

                    With .Fld(FieldId.JYU_NO)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).JYU_NO, False)
                    End With
                    With .Fld(FieldId.JLINE_NO)
                        Dim strJLineNo As String = ""
                        If PI_Bd(nDataIdx).JLINE_NO <> 0 Then
                            strJLineNo = CStr(PI_Bd(nDataIdx).JLINE_NO)
                        End If
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, strJLineNo, False)
                    End With
                    With .Fld(FieldId.HIN_CD)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).HIN_CD, False)
                    End With
                    With .Fld(FieldId.HIN_NM1)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).HIN_NM1, False)
                    End With
                    With .Fld(FieldId.KIKAKU)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).KIKAKU, False)
                    End With
                    ' The warehouse cells are written only when the warehouse setting is Ari.
                    ' Otherwise this method leaves those cells untouched.
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        With .Fld(FieldId.SOUKO_CD)
                            SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).SOUKO_CD, False)
                        End With
                        With .Fld(FieldId.SOUKO_RM)
                            SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).SOUKO_RM, False)
                        End With
                    End If
                    With .Fld(FieldId.LOT_NO)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).LOT_NO, False)
                    End With
                    With .Fld(FieldId.LOT_RENBAN)
                        SpdComm.SetCellValue_Integer(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).LOT_RENBAN, False)
                    End With
                    With .Fld(FieldId.SELL_BY_YMD)
                        SpdComm.SetCellValue_Date(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).SELL_BY_YMD, False)
                    End With
                    With .Fld(FieldId.G_TANKA_FL)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).G_TANKA_FL, False)
                    End With
                    ' The pack-quantity and case-count cells follow the same rule, depending on
                    ' their own setting.
                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        With .Fld(FieldId.IRI_SUR)
                            SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).IRI_SUR, False)
                        End With
                        With .Fld(FieldId.CASE_SUR)
                            SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).CASE_SUR, False)
                        End With
                    End If
                    With .Fld(FieldId.JUR)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).JUR, False)
                    End With
                    With .Fld(FieldId.JUR_TANI_NM)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).Hin_JUR_TANI_NM, False)
                    End With
                    With .Fld(FieldId.SUR)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).SUR, False)
                    End With
                    With .Fld(FieldId.TANI_NM)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).TANI_NM, False)
                    End With
                    With .Fld(FieldId.HAIFU_TANKA)
                        ' A G_TANKA_FL of "K" selects JUR_HAIFU_TANKA for this column; any other
                        ' flag uses HAIFU_TANKA.
                        If PI_Bd(nDataIdx).G_TANKA_FL = "K" Then
                            SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).JUR_HAIFU_TANKA, False)
                        Else
                            SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).HAIFU_TANKA, False)
                        End If
                    End With
                    With .Fld(FieldId.TANKA)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).TANKA, False)
                    End With
                    With .Fld(FieldId.KIN)
                        ' The amount column depends on the current history entry, not on the
                        ' detail. When that entry's DEN_NO equals this fixed value, the column
                        ' shows IKKATUZEI instead of KIN.
                        If m_Rireki(m_nRirekiPos).DEN_NO = 999999999 Then
                            SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).IKKATUZEI, False)
                        Else
                            SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).KIN, False)
                        End If
                    End With
                    With .Fld(FieldId.GAI_TANKA)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).GAI_TANKA, False)
                    End With
                    With .Fld(FieldId.GAI_KIN)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).GAI_KIN, False)
                    End With
                    With .Fld(FieldId.BIKOU)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).BIKOU, False)
                    End With
                    With .Fld(FieldId.BIKOU2)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).BIKOU2, False)
                    End With

                    With .Fld(FieldId.CHECK_MK)
                        ' CHECK_MK goes through CBool, so any nonzero value shows as checked and 0
                        ' as unchecked.
                        SpdComm.SetCellValue_Boolean(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, CBool(PI_Bd(nDataIdx).CHECK_MK), False)
                    End With
                    With .Fld(FieldId.KAZEI_RM)
                        SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).KAZEI_RM, False)
                    End With
                    With .Fld(FieldId.HAIFUGO_KIN)
                        ' The column shows the sum of ZEIOFF and HAIFU_KIN. For example, 1000 + 50
                        ' is written as 1050.
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).ZEIOFF + PI_Bd(nDataIdx).HAIFU_KIN, False)
                    End With
                    With .Fld(FieldId.HAIFU_KIN)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, PI_Bd(nDataIdx).HAIFU_KIN, False)
                    End With
                    With .Fld(FieldId.TRADE_COST_FL)
                        ' Each of the three known trade-cost flags maps to a fixed label. Any
                        ' other value clears the cell.
                        Select Case PI_Bd(nDataIdx).TRADE_COST_FL
                            Case FKDef.genmTradeCostFl.Kanzei
                                SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, "関税", False)
                            Case FKDef.genmTradeCostFl.Syokeihi
                                SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, "諸経費", False)
                            Case FKDef.genmTradeCostFl.Sonota
                                SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, "その他", False)
                            Case Else
                                SpdComm.SetCellValue_String(Me.spd1_Main, .Dan + nBaseSpdRow, .Retu, "", False)
                        End Select
                    End With

                    ' Sets the text colour of the whole block across the displayed columns. A
                    ' DENKU_CD of "191" turns it blue. Every other block is reset to black,
                    ' because rows kept by the resize would otherwise keep the colour from an
                    ' earlier entry.
                    If PI_Bd(nDataIdx).DENKU_CD = "191" Then
                        Me.spd1_Main.Cells(nBaseSpdRow, 0, nBaseSpdRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Blue
                    Else
                        Me.spd1_Main.Cells(nBaseSpdRow, 0, nBaseSpdRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Black
                    End If

                Next
                SetSpdFromList = 0
            Catch ex As Exception
                ' Frame 0 of a new StackTrace is this method itself. The message therefore names
                ' this method's class and name, with the exception text above them.
                Dim stTrace As StackTrace = New StackTrace()
                Dim stFrame As StackFrame = stTrace.GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
            End Try
        End With
    End Function

    ''' <summary>
    ''' Makes spd1_Main hold exactly Details.Count × DanSuu rows for the current history entry. For
    ''' example, 5 details with DanSuu 2 need 10 rows. A larger grid is cut down by setting
    ''' RowCount, and a smaller one grows one block at a time. Equal counts change nothing, and the
    ''' function still returns 0.
    ''' </summary>
    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer
        SpdResizeRowCount = -255
        Try
            PO_ErrMsg = ""
            Dim nCurrRowCount As Integer = Me.spd1_Main.RowCount
            Dim nNewRowCount As Integer = m_Rireki(m_nRirekiPos).Details.Count * m_SpdInfo.DanSuu
            ' Cutting rows away keeps the remaining rows with their cell types and colours intact.
            If nCurrRowCount > nNewRowCount Then
                Me.spd1_Main.RowCount = nNewRowCount

            ElseIf nCurrRowCount < nNewRowCount Then
                ' Growth starts at the current row count. For example, with 4 rows and a target of
                ' 10, blocks are added starting at row 4.
                Dim nSpdRow As Integer = nCurrRowCount
                Do While nSpdRow < nNewRowCount
                    AddNewRow(m_SpdInfo, Me.spd1_Main, nSpdRow, cellBorderType.Meisai_Top, Nothing)
                    With Me.spd1_Main
                        ' Gives the first two rows of each new block the upper and lower
                        ' background colours.
                        .Cells(nSpdRow, 0, nSpdRow, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper
                        .Cells(nSpdRow + 1, 0, nSpdRow + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                    End With
                    ' The loop advances to the new RowCount, so its progress relies on AddNewRow
                    ' having appended rows.
                    nSpdRow = Me.spd1_Main.RowCount
                Loop
            End If
            SpdResizeRowCount = 0
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Moves m_nRirekiPos within 0 to m_Rireki.Count - 1, choosing the move from the pressed
    ''' button's name. When a move is possible, RefreshRireki redraws the entry. For example, with 5
    ''' entries at position 4, Next and Last only beep. A button that matches none of the four cases
    ''' returns without any action.
    ''' </summary>
    Private Sub SubMoveBtnSyori(ByVal PI_Button As Button)
        Dim strErrMsg As String = ""
        Try
            Select Case PI_Button.Name
                Case btnMoveFirst.Name
                    ' First and Previous act only when the position is above 0; at position 0 they
                    ' beep and exit the Try.
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos = 0
                    Else : Beep() : Exit Try
                    End If
                Case btnMovePrevious.Name
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos -= 1
                    Else : Beep() : Exit Try
                    End If
                Case btnMoveNext.Name
                    ' Next and Last act only when the position is below the last index.
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos += 1
                    Else : Beep() : Exit Try
                    End If
                Case btnMoveLast.Name
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos = m_Rireki.Count - 1
                    Else : Beep() : Exit Try
                    End If
                Case Else
                    Return
            End Select
            ' Runs only after the position has changed. Any text the call leaves in strErrMsg is
            ' shown by Finally.
            RefreshRireki(strErrMsg)
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name

        Finally
            ' Each path ends here, so a failure in the move or the refresh is reported in the same
            ' dialog.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the path shown in the link label, trimmed, through COM08_OpenFile. A blank label does
    ''' nothing. Any exception is shown in a message box instead of leaving the handler.
    ''' </summary>
    Private Sub lblFilePath_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblFilePath.LinkClicked
        Dim strErrMsg As String = ""
        Try
            If Me.lblFilePath.Text.Trim <> "" Then
                COM08_OpenFile(Me.lblFilePath.Text.Trim)
            End If
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
