' Stand-in for the InputMan controls (vendor library not available here): the enums the code names, with
' every member it writes (many more than the vendor's). Where a setting has an effect, the control groups
' the members by meaning (AllowSpace in EditBase, ValueSign in GcNumber, ButtonVisibility in the side
' buttons); the rest are kept as set.
Namespace GrapeCity.Win.Editors

    ''' <summary>what an in-house control does with an invalid value (orgInvalidValueAction)</summary>
    Public Enum ValueProcessOption
        Restore
        Clear
        Clamp
        AutoCorrect
        ChangeChar
        Clip
        Coerce
        Committed
        Confirm
        Correct
        [Default]
        DefaultValue
        Disable
        Discard
        DisplayErrorMessage
        DisplayValue
        DoDefault
        GotFocus
        Ignore
        Invalid
        IsNull
        KeepCurrentValue
        KeepNull
        Limit
        Message
        Minimum
        NearestValue
        None
        Normalization
        Normalize
        [Nothing]
        Nullify
        OverType
        Paste
        PreserveValue
        QuitOnError
        Raise
        [RaiseEvent]
        RejectValue
        Remain
        Replace
        ReplaceNearestValue
        Reset
        ResetFocusAndSelect
        ResetValue
        RestoreValue
        [Resume]
        Revert
        [Set]
        SetDefault
        SetEmpty
        SetMarginValue
        SetMaxOrMin
        SetPrevious
        SetRange
        ShowAndSelect
        [Throw]
        UndoAction
        UseDefaultValue
        ValueReset
        ValueRevert
        ValueUnassigned
        WarningAndCancel
    End Enum

    ''' <summary>Ellipsis: how text that does not fit is cut when not focused</summary>
    Public Enum EllipsisMode
        None
        EllipsisEnd
        Always
        [Auto]
        Character
        Clip
        CutOffCharacter
        Enabled
        EndEllipsis
        Format
        Hidden
        Hide
        Inside
        Left
        Normal
        OnFieldCursorKey
        OnFocus
        OnlyMouseHover
        Programmable
        Protection
        Right
        Start
        StringTrimming
        Visible
        Word
    End Enum

    ''' <summary>AcceptsTabChar: what a tab character becomes</summary>
    Public Enum TabCharMode
        NoControl
        Filter
        Cut
        Allow
        Allowed
        Cell
        Convert
        [Default]
        DefaultValue
        Disable
        Disabled
        DoNotSet
        Enable
        Enabled
        Filtering
        IndentAndEscape
        Input
        Move
        NoReplace
        NotSupported
        Parent
        Raw
        Replace
        Shortcut
    End Enum

    ''' <summary>AcceptsCrLf: what a pasted/typed CR/LF becomes</summary>
    Public Enum CrLfMode
        NoControl
        Filter
        Cut
        Allow
        Automatic
        CrLf
        [Default]
        DefaultValue
        Delete
        Disable
        Disabled
        DoNotSet
        Embedded
        Enable
        Exclude
        Filtering
        Flexible
        Input
        NoReplace
        NotSet
        NotSupported
        Raw
        Replace
        [Return]
        WhenMultiline
    End Enum

    ''' <summary>FlatStyle: the look of the box</summary>
    Public Enum FlatStyleEx
        System
        Flat
        Popup
        Standard
        Classic
        Control
        [Default]
        Dialog
        Flat1
        Light
        Mild
        Office
        Office2007
        Simple
        [Single]
        StandardAndActiveX
        Tile
        UltraFlat
    End Enum

    ''' <summary>AllowSpace: which spaces may be typed (narrow, wide, both, none)</summary>
    Public Enum AllowSpace
        Both
        Narrow
        None
        All
        [Default]
        DefaultValue
        Disable
        Disabled
        Disallow
        [False]
        Neither
        No
        Normal
        NoSpace
        NotAllowed
        [Nothing]
        OriginalSetting
        [Single]
        Yes
    End Enum

    ''' <summary>ValueSign: which sign a number may take</summary>
    Public Enum ValueSignControl
        Both
        Positive
        Negative
        AllowBoth
        MinusSign
        NegativeOnly
        NoControl
        None
        NonSpecified
        Unsigned
    End Enum

    ''' <summary>values the code writes into HighlightText (a Boolean property: any member selects all on entry)</summary>
    Public Enum HighlightText
        All = 1
        Field
        Anytime
        Cell
        Complete
        TargetText
        Text
        Whole
    End Enum

    ''' <summary>MaxLengthUnit: MaxLength counts characters or Shift-JIS bytes</summary>
    Public Enum LengthUnit
        [Char]
        [Byte]
        Character
        [Default]
        DisplayWidth
        Element
        FullEastAsian
        Utf32CodePoint
    End Enum

    ''' <summary>style of a Line (grid lines)</summary>
    Public Enum LineStyle
        None
        [Single]
        Dotted
        Solid
    End Enum

    ''' <summary>DropDownCalendar.CalendarType</summary>
    Public Enum CalendarType
        SingleMonth
        YearMonth
        MonthDay
        Gregorian
        None
    End Enum

    ''' <summary>Visible of a side button</summary>
    Public Enum ButtonVisibility
        NotShown = 0    ' False when read as a Boolean
        ShowAlways = 1
        Never = 0
    End Enum

    ''' <summary>how GcIme writes the reading string</summary>
    Public Enum ReadingStringOutputMode
        Append
        Katakana
        Hiragana
        FullWidth
    End Enum

    ''' <summary>ScrollBarMode of GcTextBox (the code only writes CType(1, ...))</summary>
    Public Enum ScrollBarMode
        [Default]   ' the code names no member, it writes CType(1, ScrollBarMode)
    End Enum

    ''' <summary>MaxMinBehavior of GcNumber</summary>
    Public Enum MaxMinBehavior
        InsertAction
    End Enum

    ''' <summary>How a month field shows its value (WholeDigit = the number).</summary>
    Public Enum MonthPattern
        WholeDigit
    End Enum

End Namespace
