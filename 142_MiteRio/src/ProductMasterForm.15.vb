Partial Class ProductMasterForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' ControlAdded
    ''' </summary>
    Private Sub FRM_M52_001_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded

    End Sub

    ''' <summary>
    ''' GotFocus
    ''' </summary>
    Private Sub FRM_M52_001_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus

    End Sub

End Class
