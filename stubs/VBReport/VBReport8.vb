' 帳票エンジンの代替 (stand-in): 旧版の名前空間 AdvanceSoftware.VBReport8 で書かれた画面 (020, 090, 132)
' のための型。CellReport と ReportErrorEventArgs は AdvanceSoftware.VBReport のものを受け継ぎ、
' 列挙型は同じ値で置く (Option Strict Off の呼出し側では互いに代入できる)。
Namespace AdvanceSoftware.VBReport8

    Public Delegate Sub ReportErrorEventHandler(sender As Object, e As ReportErrorEventArgs)

    Public Class ReportErrorEventArgs
        Inherits AdvanceSoftware.VBReport.ReportErrorEventArgs

        Public Sub New(ByVal no As AdvanceSoftware.VBReport.ErrorNo, ByVal message As String)
            MyBase.New(no, message)
        End Sub
    End Class

    Public Class CellReport
        Inherits AdvanceSoftware.VBReport.CellReport

        Public Shadows Event [Error] As ReportErrorEventHandler

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            MyBase.New(container)
        End Sub

        Protected Overrides Function RaiseReportError(ByVal no As AdvanceSoftware.VBReport.ErrorNo, ByVal message As String) As Boolean
            If ErrorEvent Is Nothing Then Return MyBase.RaiseReportError(no, message)
            RaiseEvent [Error](Me, New ReportErrorEventArgs(no, message))
            Return True
        End Function
    End Class

    Public Enum BorderStyle
        None = AdvanceSoftware.VBReport.BorderStyle.None
        Thin = AdvanceSoftware.VBReport.BorderStyle.Thin
    End Enum

    Public Enum xlColor
        Black = AdvanceSoftware.VBReport.xlColor.Black
    End Enum

    <Flags>
    Public Enum FontStyle
        Bold = AdvanceSoftware.VBReport.FontStyle.Bold
    End Enum

End Namespace
