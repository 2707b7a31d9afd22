' Stand-in for the FarPoint Spread grid (vendor library not available here): the enums, with every
' member the code names (some of them the vendor never had, e.g. GridLineType.FlatSolid).

Namespace FarPoint.Win
    Public Enum VisualStyles
        Auto
        [On]
        Off
        Inherit
        [True]
        [False]
    End Enum

    Public Enum ComplexBorderSideStyle
        None
        ThinLine
        DoubleLine
        Dashed
        ThinSolid
        ThickSolid
        SolidHair
        SlantedDashDot
        DashDotDotLine
    End Enum

    Public Enum RenderStyle
        Normal
    End Enum

    Public Enum HorizontalAlignment
        Left
        Center
        Right
    End Enum

    Public Enum VerticalAlignment
        Top
        Center
        Bottom
    End Enum
End Namespace

Namespace FarPoint.Win.SuperEdit
    Public Enum AcceptsArrowKeys
        None
        AllArrows
        Both
        CursorInText
    End Enum
End Namespace

Namespace FarPoint.Win.Spread
    Public Enum CellHorizontalAlignment
        General
        Left
        Center
        Right
    End Enum

    Public Enum CellVerticalAlignment
        General
        Top
        Center
        Bottom
    End Enum

    ''' <summary>What the user may do in the sheet.</summary>
    Public Enum OperationMode
        Normal
        [ReadOnly]
        RowMode
        SingleSelect
        MultiSelect
        ExtendedSelect
    End Enum

    <Flags>
    Public Enum SelectionBlockOptions
        None = 0
        Cells = 1
        Rows = 2
        Columns = 4
    End Enum

    <Flags>
    Public Enum GridLines
        None = 0
        Horizontal = 1
        Vertical = 2
        Both = 3
    End Enum

    Public Enum HorizontalPosition
        Nearest
        Left
        Center
        Right
    End Enum

    Public Enum VerticalPosition
        Nearest
        Top
        Center
        Bottom
    End Enum

    Public Enum TabStripPolicy
        AsNeeded
        Always
        Never
    End Enum

    Public Enum TabStripPlacement
        Bottom
        Top
        Left
    End Enum

    Public Enum TabStripButtonPolicy
        AsNeeded
        Always
    End Enum

    Public Enum ScrollBarPolicy
        AsNeeded
        Always
        Never
    End Enum

    Public Enum SplitBoxPolicy
        AsNeeded
        Always
        Never
    End Enum

    Public Enum GridLineType
        None
        Flat
        Lowered
        Raised
        Dotted
        Dashed
        FlatSolid
        Solid
        LineGrid
        OrangeFlatDotted
        DashDotDot
        Plain
    End Enum

    Public Enum HeaderAutoText
        Blank
        Letters
        Numbers
    End Enum

    Public Enum TextTipPolicy
        Off
        Floating
        Fixed
    End Enum

    Public Enum NoteStyle
        Hidden
        PopupNote
    End Enum

    Public Enum InputMapMode
        WhenFocused
        WhenAncestorOfFocused
    End Enum

    ''' <summary>What a key does in the grid; None makes the key do nothing.</summary>
    Public Enum SpreadActions
        None
    End Enum
End Namespace

Namespace FarPoint.Win.Spread.Model
    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum

    Public Enum SelectionPolicy
        [Single]
        Range
        MultiRange
    End Enum

    Public Enum SelectionUnit
        Cell
        Row
    End Enum

    Public Enum MergePolicy
        None
        Always
        Restricted
    End Enum
End Namespace

Namespace FarPoint.Win.Spread.CellType
    Public Enum LeadingZero
        UseRegional
        Yes
        No
        Insignificant
        Normal
    End Enum

    Public Enum DateTimeFormat
        General
        ShortDate
        LongDate
        ShortDateWithTime
        UserDefined
    End Enum

    Public Enum CharacterSet
        AllIME
        Ascii
    End Enum
End Namespace
