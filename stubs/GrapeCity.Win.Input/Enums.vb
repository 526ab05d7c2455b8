' Stand-in for the enumerations of GrapeCity.Win.Input (InputMan) that the program's
' Designer files and code use. Values given as CType(n, …) in the Designer files are the
' numbers the callers pass.

Namespace Global.GrapeCity.Win.Input

    ''' <summary>Horizontal text alignment of an input control (TextHAlign).</summary>
    Public Enum AlignHorizontal
        Left = 0
        Right = 1
        ''' <summary>The start of the reading direction: left for Japanese text.</summary>
        Near = 3
        ''' <summary>Placed as a dialog places it: left.</summary>
        MS_Dialog = 4
    End Enum

    ''' <summary>Vertical text alignment of an input control (TextVAlign).</summary>
    Public Enum AlignVertical
        Top = 0
        Middle = 2
        Center = 2
    End Enum

    ''' <summary>What is selected when a control gets the focus.</summary>
    Public Enum HighlightText
        None = 0
        ''' <summary>The field the caret enters (for a mask, the whole input).</summary>
        Field = 1
        ''' <summary>The whole text.</summary>
        All = 2
        ''' <summary>The whole text, also when the focus comes by a mouse click.</summary>
        Always = 3
    End Enum

    ''' <summary>What a Number control holds when its text is cleared.</summary>
    Public Enum ClearAction
        ''' <summary>No value (Nothing).</summary>
        Reset = 0
        ''' <summary>The number zero.</summary>
        ClearNumber = 1
    End Enum

    ''' <summary>Which spaces an Edit control takes.</summary>
    Public Enum AllowSpace
        ''' <summary>No space at all.</summary>
        None = 0
        ''' <summary>Half-width (one byte) spaces, whatever the Format.</summary>
        [Byte] = 1
        ''' <summary>No rule of its own: a space is taken where the Format takes any character.</summary>
        Disable = 2
    End Enum

    ''' <summary>What the Tab key does inside a Mask control.</summary>
    Public Enum TabAction
        ''' <summary>Tab leaves the control.</summary>
        Control = 0
        ''' <summary>Tab moves to the next input field of the mask, and leaves after the last.</summary>
        Field = 1
    End Enum

    ''' <summary>Side of the drop-down (spin) button.</summary>
    Public Enum ButtonPosition
        Right = 0
    End Enum

    ''' <summary>When the drop-down button shows.</summary>
    Public Enum Visibility
        NotShown = 0
        Automatic = 1
    End Enum

    ''' <summary>How scroll bars of a multi-line control show.</summary>
    Public Enum ScrollBarMode
        ''' <summary>The chosen ScrollBars always show.</summary>
        Fixed = 0
    End Enum

    ''' <summary>Look of a list control's items.</summary>
    Public Enum ListBoxStyle
        ''' <summary>Items one under another, no lines.</summary>
        Plain = 0
        ''' <summary>A line between the columns and under each item.</summary>
        Grid = 4
    End Enum

    ''' <summary>Which member of a list item a search or a SQL value uses.</summary>
    Public Enum TargetMember
        ''' <summary>The shown text (Content).</summary>
        Text = 0
        ''' <summary>The item's Value.</summary>
        Value = 2
    End Enum

End Namespace
