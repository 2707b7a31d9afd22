' Stand-in for the InputMan controls (vendor library not available here): GcIme, which writes the reading
' (furigana) of what is typed into one control into another. Without an input-method composition to read
' here, the reading is the kana typed into the source: each typed hiragana/katakana character is written to
' the target (katakana, or hiragana for ReadingStringOutputMode.Hiragana), appended to what the target holds.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace GrapeCity.Win.Editors

    ''' <summary>Where and how GcIme writes the reading of a control's input.</summary>
    Public Class ReadingStringOutput
        Public Sub New(target As Control)
            Me.New(target, ReadingStringOutputMode.Append)
        End Sub

        Public Sub New(target As Control, mode As ReadingStringOutputMode)
            Me.Target = target
            Me.Mode = mode
        End Sub

        Friend ReadOnly Property Target As Control
        Friend ReadOnly Property Mode As ReadingStringOutputMode
    End Class

    <ToolboxItem(True)>
    Public Class GcIme
        Inherits Component

        Private ReadOnly _outputs As New Dictionary(Of Control, ReadingStringOutput)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub SetReadingStringOutput(control As Control, output As ReadingStringOutput)
            If control Is Nothing Then Return
            If Not _outputs.ContainsKey(control) Then AddHandler control.KeyPress, AddressOf Source_KeyPress
            If output Is Nothing OrElse output.Target Is Nothing Then
                _outputs.Remove(control)
                RemoveHandler control.KeyPress, AddressOf Source_KeyPress
            Else
                _outputs(control) = output
            End If
        End Sub

        Private Sub Source_KeyPress(sender As Object, e As KeyPressEventArgs)
            Dim output As ReadingStringOutput = Nothing
            If e.Handled OrElse Not _outputs.TryGetValue(DirectCast(sender, Control), output) Then Return
            Dim reading = ToReading(e.KeyChar, output.Mode)
            If reading = ChrW(0) Then Return
            output.Target.Text &= reading
        End Sub

        ''' <summary>The reading of a typed kana character, or ChrW(0) when it is not kana.</summary>
        Private Shared Function ToReading(c As Char, mode As ReadingStringOutputMode) As Char
            Dim u = AscW(c)
            Dim isHira = u >= &H3041 AndAlso u <= &H3096
            Dim isKata = u >= &H30A1 AndAlso u <= &H30F6
            If Not isHira AndAlso Not isKata AndAlso c <> "ー"c Then Return ChrW(0)
            If mode = ReadingStringOutputMode.Hiragana Then Return If(isKata, ChrW(u - &H60), c)
            Return If(isHira, ChrW(u + &H60), c)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            For Each c In _outputs.Keys
                RemoveHandler c.KeyPress, AddressOf Source_KeyPress
            Next
            _outputs.Clear()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
