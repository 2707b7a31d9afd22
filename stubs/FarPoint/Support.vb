' Stand-in for the FarPoint Spread grid (vendor library not available here): the grid's helpers:
' the sheet collection, the tab strip's looks, views (SpreadView), input maps and keystrokes, and
' the serializer the code uses to copy a sheet (GetObjectXml / LoadObjectXml).
Imports System.Drawing
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace FarPoint.Win
    ''' <summary>Objects the serializer can copy.</summary>
    Public Interface ISerializeSupport
    End Interface

    ''' <summary>Writes an object (a sheet) as XML text and reads it back as a new, separate object.</summary>
    Public NotInheritable Class Serializer
        Public Shared Function GetObjectXml(obj As Object, name As String) As String
            Using ms As New MemoryStream()
                Dim bf As New BinaryFormatter()
                bf.Serialize(ms, obj)
                Dim x As New XElement(If(String.IsNullOrEmpty(name), "Object", name),
                                      New XAttribute("type", obj.GetType().FullName),
                                      Convert.ToBase64String(ms.ToArray()))
                Return x.ToString()
            End Using
        End Function

        Public Shared Function LoadObjectXml(type As Type, xml As String, name As String) As Object
            Dim x = XElement.Parse(xml)
            Using ms As New MemoryStream(Convert.FromBase64String(x.Value))
                Dim obj = New BinaryFormatter().Deserialize(ms)
                If type IsNot Nothing AndAlso Not type.IsInstanceOfType(obj) Then Throw New InvalidCastException(type.FullName)
                Return obj
            End Using
        End Function
    End Class
End Namespace

Namespace FarPoint.Win.Spread
    ''' <summary>The sheets of a grid.</summary>
    Public Class SheetViewCollection
        Implements IEnumerable
        Private ReadOnly mOwner As FpSpread
        Private ReadOnly mItems As New List(Of SheetView)

        Friend Sub New(owner As FpSpread)
            mOwner = owner
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As SheetView
            Get
                Return mItems(index)
            End Get
        End Property

        Public Property Count As Integer
            Get
                Return mItems.Count
            End Get
            Set(v As Integer)
                While mItems.Count > v : RemoveAt(mItems.Count - 1) : End While
                While mItems.Count < v : Add(New SheetView With {.SheetName = "Sheet" & (mItems.Count + 1)}) : End While
            End Set
        End Property

        Public Sub Add(sheet As SheetView)
            sheet.Owner = mOwner
            mItems.Add(sheet)
            mOwner.SheetsChanged()
        End Sub

        Public Sub AddRange(sheets As SheetView())
            For Each s In sheets
                Add(s)
            Next
        End Sub

        Public Sub RemoveAt(index As Integer)
            mItems.RemoveAt(index)
            mOwner.SheetsChanged()
        End Sub

        Friend Function IndexOf(sheet As SheetView) As Integer
            Return mItems.IndexOf(sheet)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mItems.GetEnumerator()
        End Function
    End Class

    ''' <summary>Looks of one sheet tab.</summary>
    Public Class SheetTab
        Public Property BackColor As Color = SystemColors.Control
        Public Property ForeColor As Color = SystemColors.ControlText
    End Class

    ''' <summary>The sheet tab strip.</summary>
    Public Class TabStrip
        Public Property BackColor As Color = SystemColors.Control
        Public ReadOnly Property ActiveSheetTab As New SheetTab With {.BackColor = Color.White}
        Public ReadOnly Property DefaultSheetTab As New SheetTab
        Public Property ButtonPolicy As TabStripButtonPolicy = TabStripButtonPolicy.AsNeeded
    End Class

    ''' <summary>A sheet as shown in a grid: the grid's own sheet, or a row's child sheet.</summary>
    Public Class SpreadView
        Private ReadOnly mSpread As FpSpread
        Private ReadOnly mSheet As SheetView

        Friend Sub New(spread As FpSpread, sheet As SheetView)
            mSpread = spread : mSheet = sheet
        End Sub

        Public Function GetSheetView() As SheetView
            Return If(mSheet, mSpread.ActiveSheet)
        End Function

        ''' <summary>The view of the parent sheet for a child sheet's view; Nothing for the grid's own.</summary>
        Public ReadOnly Property Parent As SpreadView
            Get
                If mSheet Is Nothing OrElse mSheet.Parent Is Nothing Then Return Nothing
                Return New SpreadView(mSpread, mSheet.Parent)
            End Get
        End Property

        ''' <summary>The view of a sheet (the grid's or a child sheet).</summary>
        Public Function GetSpreadView(sheet As SheetView, rowViewportIndex As Integer, columnViewportIndex As Integer) As SpreadView
            Return New SpreadView(mSpread, sheet)
        End Function

        Public Function GetActiveWorkbook() As SpreadView
            Return mSpread.ActiveView
        End Function

        Public Sub SetActiveWorkbook(view As SpreadView)
            mSpread.ActiveView = view
        End Sub

        Public Property SelectionBlockOptions As SelectionBlockOptions
            Get
                Return mSpread.SelectionBlockOptions
            End Get
            Set(v As SelectionBlockOptions)
                mSpread.SelectionBlockOptions = v
            End Set
        End Property

        Public Function GetInputMap(mode As InputMapMode) As InputMap
            Return mSpread.GetInputMap(mode)
        End Function
    End Class

    ''' <summary>A key with its modifiers.</summary>
    Public Class Keystroke
        Public ReadOnly Property KeyCode As Keys
        Public ReadOnly Property Modifiers As Keys

        Public Sub New(keyCode As Keys, modifiers As Keys)
            Me.KeyCode = keyCode : Me.Modifiers = modifiers
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim k = TryCast(obj, Keystroke)
            Return k IsNot Nothing AndAlso k.KeyCode = KeyCode AndAlso k.Modifiers = Modifiers
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return KeyCode.GetHashCode() Xor (Modifiers.GetHashCode() << 8)
        End Function
    End Class

    ''' <summary>Which keys do what in the grid; a key put here with SpreadActions.None does nothing.</summary>
    Public Class InputMap
        Private ReadOnly mMap As New Dictionary(Of Keystroke, Object)

        Public Sub Put(key As Keystroke, action As Object)
            mMap(key) = action
        End Sub

        Friend Function [Get](key As Keystroke) As Object
            Dim a As Object = Nothing
            mMap.TryGetValue(key, a)
            Return a
        End Function

        Friend Function IsDisabled(keyCode As Keys, modifiers As Keys) As Boolean
            Dim a = [Get](New Keystroke(keyCode, modifiers))
            Return a IsNot Nothing AndAlso TypeOf a Is SpreadActions AndAlso CType(a, SpreadActions) = SpreadActions.None
        End Function
    End Class
End Namespace
