' SpdComm's cell helpers are checked on a bare SheetView with no grid control: value conversions
' with their changed flag, and lock-and-skip states with next-cell search.
Option Explicit On

Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

''' <summary>
''' SpdComm（スプレッドのセルの値の変換とセルの状態）。
''' </summary>
Public Class ScreenTests

    ''' <summary>
    ''' Only the size is set; every cell starts empty and unlocked.
    ''' </summary>
    Private Shared Function NewSheet(ByVal rows As Integer, ByVal cols As Integer) As SheetView
        Dim sh As New SheetView
        sh.RowCount = rows
        sh.ColumnCount = cols
        Return sh
    End Function

    <Fact>
    Public Sub CellValues_ConvertByType_EmptyAndTextGiveZero_ReportChange()
        Dim sh As SheetView = NewSheet(2, 3)
        Dim changed As Boolean

        SpdComm.SetCellValue_Date(sh, 0, 0, "20240131", changed)
        Assert.True(changed)
        Assert.Equal("20240131", SpdComm.GetCellValue_Date(sh, 0, 0))
        ' The slash form is the same date as the stored 20240131, so no change is reported.
        SpdComm.SetCellValue_Date(sh, 0, 0, "2024/01/31", changed)
        Assert.False(changed)

        sh.Cells(0, 1).Value = "1,234.5"
        Assert.Equal(1234.5D, SpdComm.GetCellValue_Decimal(sh, 0, 1))
        Assert.Equal(1234, SpdComm.GetCellValue_Integer(sh, 0, 1))
        ' An empty cell and a non-numeric text cell both read as 0.
        Assert.Equal(0D, SpdComm.GetCellValue_Decimal(sh, 1, 1))
        sh.Cells(1, 1).Value = "abc"
        Assert.Equal(0D, SpdComm.GetCellValue_Decimal(sh, 1, 1))

        ' Writing 0 into an empty cell counts as a change; writing the same 0 again does not.
        SpdComm.SetCellValue_Decimal(sh, 0, 2, 0D, changed)
        Assert.True(changed)
        SpdComm.SetCellValue_Decimal(sh, 0, 2, 0D, changed)
        Assert.False(changed)

        Assert.Equal("", SpdComm.GetCellValue_String(sh, 1, 0))
        SpdComm.SetCellValue_Boolean(sh, 1, 0, True)
        Assert.True(SpdComm.GetCellValue_Boolean(sh, 1, 0))
    End Sub

    <Fact>
    Public Sub CellState_LockAndSkip_NextCellSkipsLockedOnes()
        Dim sh As SheetView = NewSheet(2, 4)
        ' The whole 2×4 block is first made uneditable and skipped, then only (0,1) and (1,2) are
        ' reopened.
        SpdComm.SetCellState(sh, 0, 0, 1, 3, SpdComm.genmCellState.UnEditable_Skip)
        SpdComm.SetCellState_Editable(sh, 0, 1, True)
        SpdComm.SetCellState(sh, 1, 2, SpdComm.genmCellState.Editable_NoSkip)

        Assert.Equal(SpdComm.genmCellState.Editable_NoSkip, SpdComm.GetCellState(sh, 0, 1))
        Assert.False(SpdComm.GetCellState_Editable(sh, 0, 2))
        Assert.True(sh.Cells(0, 2).Locked)

        Dim r, c As Integer
        ' From (0,1) the search passes (0,2), (0,3), (1,0) and (1,1), all skipped, and stops at
        ' (1,2).
        SpdComm.SubSearchNextCell(sh, 0, 1, r, c)
        Assert.Equal(1, r)
        Assert.Equal(2, c)
        ' 後ろに入力できるセルが無ければ今のセルのまま
        SpdComm.SubSearchNextCell(sh, 1, 2, r, c)
        Assert.Equal(1, r)
        Assert.Equal(2, c)
    End Sub

End Class
