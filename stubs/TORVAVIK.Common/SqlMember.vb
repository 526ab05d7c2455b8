' Stand-in for the SqlStringMember / SqlDateMember enums of the outside TORVAVIK.Common.Utility
' library (written from their callers in src/; the library itself can't be had).
Option Explicit On

Namespace Global.TORVAVIK.Common.Utility

    ''' <summary>
    ''' How UtilString.ToSql(value, member) shapes the literal. The LIKE kinds add the ANSI-92
    ''' wildcard '%' that the database client takes.
    ''' </summary>
    Public Enum SqlStringMember
        ''' <summary>Plain literal (INSERT values).</summary>
        None = 0
        ''' <summary>Plain literal; a LIKE with it matches the text as typed.</summary>
        Normal
        ''' <summary>Plain literal, kept only so callers can name an overload.</summary>
        Dummy
        ''' <summary>Plain literal of the text with blanks cut from both sides.</summary>
        Bothsides
        ''' <summary>Forward match: 'x%'.</summary>
        Forward
        ''' <summary>Forward match: 'x%'.</summary>
        Front
        ''' <summary>Backward match: '%x'.</summary>
        After
        ''' <summary>Partial match: '%x%'.</summary>
        Both
        ''' <summary>Partial match: '%x%'.</summary>
        Middle
        ''' <summary>'%x%' unless the text already holds a wildcard of its own.</summary>
        DefaultBoth
        ''' <summary>'x%' unless the text already holds a wildcard of its own.</summary>
        DefaultEnd
    End Enum

    ''' <summary>
    ''' How UtilDate.ToSql shapes a date literal. Without one the literal is the date at 00:00:00.
    ''' </summary>
    Public Enum SqlDateMember
        ''' <summary>Date only (00:00:00).</summary>
        [Date] = 0
        ''' <summary>Date and time to the minute.</summary>
        SmallDateTime
        ''' <summary>The last second of the day, for "&lt;=" upper bounds.</summary>
        After
    End Enum

End Namespace
