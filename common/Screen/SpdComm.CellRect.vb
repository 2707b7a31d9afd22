' Returns a cell's rectangle in the coordinates of the spread's parent by calling GetCellRectangle
' late-bound, which needs Option Strict Off and so sits in its own part of the module.
Option Strict Off

Imports FarPoint.Win.Spread

' SpdComm のうち、スプレッドの GetCellRectangle を遅延バインドで呼ぶ部分。
Partial Public Module SpdComm

    ''' <summary>
    ''' セルの位置と大きさ（スプレッドの親コントロールの座標）。見えていないセルは Rectangle.Empty。
    ''' </summary>
    Public Function GetCellRectangle(ByVal PI_Spread As FpSpread, ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Rectangle
        Dim spd As Object = PI_Spread
        Dim rc As Rectangle
        Try
            ' A spread object lacking this member raises MissingMemberException, which is answered
            ' with Rectangle.Empty.
            rc = CType(spd.GetCellRectangle(0, 0, PI_Row, PI_Col), Rectangle)
        Catch ex As MissingMemberException
            Return Rectangle.Empty
        End Try
        If rc.IsEmpty Then Return Rectangle.Empty
        ' The rectangle is relative to the spread, so adding its Location moves it into the
        ' parent's coordinates.
        rc.Offset(PI_Spread.Location)
        Return rc
    End Function

End Module
