' Stand-in for the small types of GrapeCity.Win.ElTabelle (the grid): cell addresses
' (Position, Range), border and sort descriptions, the event arguments and handlers the
' Sheet raises, and the enumerations the callers name.

Namespace Global.GrapeCity.Win.ElTabelle

    ''' <summary>A cell address: column and row, both from 0.</summary>
    Public Class Position
        Public Sub New(ByVal column As Integer, ByVal row As Integer)
            Me.Column = column
            Me.Row = row
        End Sub

        ''' <summary>An address in A1 notation: letters give the column, digits the row ("B3" is column 1, row 2).</summary>
        Public Sub New(ByVal address As String)
            Dim intCol As Integer = 0
            Dim intRow As Integer = 0
            ParseA1(address, intCol, intRow)
            Me.Column = intCol
            Me.Row = intRow
        End Sub

        Public ReadOnly Property Column As Integer
        Public ReadOnly Property Row As Integer

        Friend Shared Sub ParseA1(ByVal address As String, ByRef intCol As Integer, ByRef intRow As Integer)
            Dim strText As String = If(address, "").Trim.ToUpperInvariant
            Dim intLetters As Integer = 0
            Dim intDigits As Integer = 0
            For Each ch As Char In strText
                If ch >= "A"c AndAlso ch <= "Z"c Then
                    intLetters = intLetters * 26 + (AscW(ch) - AscW("A"c) + 1)
                ElseIf ch >= "0"c AndAlso ch <= "9"c Then
                    intDigits = intDigits * 10 + (AscW(ch) - AscW("0"c))
                Else
                    Throw New FormatException("Not an A1 address: " & address)
                End If
            Next
            intCol = Math.Max(intLetters - 1, 0)
            intRow = Math.Max(intDigits - 1, 0)
        End Sub
    End Class

    ''' <summary>
    ''' A block of cells from (FirstColumn, FirstRow) to (LastColumn, LastRow), both ends
    ''' included. "*:*" names every cell of the sheet it is used on; "A1:C4" names a block.
    ''' </summary>
    Public Class Range
        Public Sub New(ByVal firstColumn As Integer, ByVal firstRow As Integer, ByVal lastColumn As Integer, ByVal lastRow As Integer)
            Me.FirstColumn = Math.Min(firstColumn, lastColumn)
            Me.LastColumn = Math.Max(firstColumn, lastColumn)
            Me.FirstRow = Math.Min(firstRow, lastRow)
            Me.LastRow = Math.Max(firstRow, lastRow)
        End Sub

        Public Sub New(ByVal address As String)
            Dim strText As String = If(address, "").Trim
            If strText = "*:*" OrElse strText = "*" Then
                IsAll = True
                Return
            End If
            Dim strParts() As String = strText.Split(":"c)
            Dim intC1, intR1, intC2, intR2 As Integer
            Position.ParseA1(strParts(0), intC1, intR1)
            If strParts.Length > 1 Then
                Position.ParseA1(strParts(1), intC2, intR2)
            Else
                intC2 = intC1
                intR2 = intR1
            End If
            Me.FirstColumn = Math.Min(intC1, intC2)
            Me.LastColumn = Math.Max(intC1, intC2)
            Me.FirstRow = Math.Min(intR1, intR2)
            Me.LastRow = Math.Max(intR1, intR2)
        End Sub

        ''' <summary>True for "*:*": the whole sheet, whatever its size.</summary>
        Public ReadOnly Property IsAll As Boolean
        Public ReadOnly Property FirstColumn As Integer
        Public ReadOnly Property FirstRow As Integer
        Public ReadOnly Property LastColumn As Integer
        Public ReadOnly Property LastRow As Integer
        ''' <summary>This range made concrete on a sheet of the given size ("*:*" becomes every cell).</summary>
        Friend Function Resolve(ByVal intMaxColumns As Integer, ByVal intMaxRows As Integer) As Range
            If IsAll Then Return New Range(0, 0, intMaxColumns - 1, intMaxRows - 1)
            Return Me
        End Function

        Friend Function Contains(ByVal intCol As Integer, ByVal intRow As Integer) As Boolean
            Return intCol >= FirstColumn AndAlso intCol <= LastColumn AndAlso intRow >= FirstRow AndAlso intRow <= LastRow
        End Function

        Friend Function Intersects(ByVal other As Range) As Boolean
            Return Not (other.FirstColumn > LastColumn OrElse other.LastColumn < FirstColumn _
                        OrElse other.FirstRow > LastRow OrElse other.LastRow < FirstRow)
        End Function

        Friend Function Offset(ByVal intCols As Integer, ByVal intRows As Integer) As Range
            Return New Range(FirstColumn + intCols, FirstRow + intRows, LastColumn + intCols, LastRow + intRows)
        End Function
    End Class

    ''' <summary>One border line: its colour and style.</summary>
    Public Class BorderLine
        Public Sub New(ByVal color As Color, ByVal style As BorderLineStyle)
            Me.Color = color
            Me.Style = style
        End Sub

        Public ReadOnly Property Color As Color
        Public ReadOnly Property Style As BorderLineStyle
    End Class

    ''' <summary>One key of a row sort: the column, whether letter case counts, and the order.</summary>
    Public Class SortItem
        Public Sub New(ByVal column As Integer, ByVal caseSensitive As Boolean, ByVal order As SortOrder)
            Me.Column = column
            Me.CaseSensitive = caseSensitive
            Me.Order = order
        End Sub

        Public ReadOnly Property Column As Integer
        Public ReadOnly Property CaseSensitive As Boolean
        Public ReadOnly Property Order As SortOrder
    End Class

#Region " Event arguments and handlers "

    ''' <summary>A click on a cell or a header: the column and row hit (-1 where a header has none).</summary>
    Public Class ClickEventArgs
        Inherits EventArgs
        Public Sub New(ByVal column As Integer, ByVal row As Integer)
            Me.Column = column
            Me.Row = row
        End Sub

        Public ReadOnly Property Column As Integer
        Public ReadOnly Property Row As Integer
    End Class

    Public Delegate Sub ClickEventHandler(ByVal sender As Object, ByVal e As ClickEventArgs)

    ''' <summary>The active cell is about to move; ActivePosition is still the cell being left.</summary>
    Public Class LeaveCellEventArgs
        Inherits EventArgs
        Public Sub New(ByVal newPosition As Position)
            Me.NewPosition = newPosition
        End Sub

        Public ReadOnly Property NewPosition As Position
    End Class

    Public Delegate Sub LeaveCellEventHandler(ByVal sender As Object, ByVal e As LeaveCellEventArgs)

    ''' <summary>The user changed the value of the cell at Position.</summary>
    Public Class ValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(ByVal position As Position)
            Me.Position = position
        End Sub

        Public ReadOnly Property Position As Position
    End Class

    Public Delegate Sub ValueChangedEventHandler(ByVal sender As Object, ByVal e As ValueChangedEventArgs)

    ''' <summary>Notice from the cell being edited: Change while its text changes, ValueChanged when a new value is stored.</summary>
    Public Class CellNotifyEventArgs
        Inherits EventArgs
        Public Sub New(ByVal name As CellNotifyEvents, ByVal position As Position)
            Me.Name = name
            Me.Position = position
        End Sub

        Public ReadOnly Property Name As CellNotifyEvents
        Public ReadOnly Property Position As Position
    End Class

    Public Delegate Sub CellNotifyEventHandler(ByVal sender As Object, ByVal e As CellNotifyEventArgs)

    ''' <summary>Editing of the cell at Position has ended.</summary>
    Public Class LeaveEditEventArgs
        Inherits EventArgs
        Public Sub New(ByVal position As Position)
            Me.Position = position
        End Sub

        Public ReadOnly Property Position As Position
    End Class

    Public Delegate Sub LeaveEditEventHandler(ByVal sender As Object, ByVal e As LeaveEditEventArgs)

#End Region

#Region " Enumerations "

    Public Enum BorderLineStyle
        None = 0
        Thin = 1
        Medium = 2
        Thick = 3
        Dot = 4
        Hair = 5
    End Enum

    ''' <summary>Which lines of a range SetBorder draws; combined with Or.</summary>
    <Flags()>
    Public Enum Borders
        None = 0
        EdgeLeft = 1
        EdgeTop = 2
        EdgeRight = 4
        EdgeBottom = 8
        InsideVertical = 16
        InsideHorizontal = 32
        Outline = EdgeLeft Or EdgeTop Or EdgeRight Or EdgeBottom
        All = Outline Or InsideVertical Or InsideHorizontal
    End Enum

    Public Enum SortOrder
        Ascending = 0
        Descending = 1
    End Enum

    ''' <summary>
    ''' How the sheet edits. The callers name the sheet's normal mode, where a cell is edited in
    ''' place after a key, F2 or a start-edit shortcut, by several names (None, Cell,
    ''' Standard, NormalEdit, Immediately): they are one mode, 0. All switches in-place editing off.
    ''' </summary>
    Public Enum EditType
        None = 0
        Cell = 0
        Standard = 0
        NormalEdit = 0
        Immediately = 0
        All = 1
    End Enum

    ''' <summary>Normal lets cells be edited; Display, Reference and Sortable only show them.</summary>
    Public Enum ViewMode
        Normal = 0
        Display = 1
        Reference = 2
        Sortable = 3
    End Enum

    ''' <summary>What a click selects: a block of cells, whole rows, or single cells of a column.</summary>
    Public Enum SelectionType
        Range = 0
        Row = 1
        Column = 2
    End Enum

    ''' <summary>Data: every cell can be the active cell. AllLocked: keyboard moves skip disabled cells.</summary>
    Public Enum SelectableArea
        Data = 0
        AllLocked = 1
    End Enum

    ''' <summary>What Copy carries; combined with Or. Cells of this stand-in hold no formulas.</summary>
    <Flags()>
    Public Enum DataTransferMode
        Values = 1
        Formats = 2
        Formula = 4
        FormatAndValue = Values Or Formats
        Normal = Values Or Formats
        [Default] = Values Or Formats
        All = Values Or Formats Or Formula
    End Enum

    ''' <summary>Actions a shortcut key runs (ShortCuts.Add) or KeyAction performs.</summary>
    Public Enum KeyAction
        None = 0
        ''' <summary>Moves to the cell below.</summary>
        NextRow = 12
        ''' <summary>Moves to the next cell on the right, then to the start of the next row.</summary>
        NextCell = 13
        ''' <summary>Starts editing the active cell.</summary>
        StartEdit = 14
    End Enum

    Public Enum ShortCutType
        CellRight = KeyAction.NextCell
    End Enum

    Public Enum ShortCutFlags
        EnterNext = KeyAction.NextCell
    End Enum

    Public Enum AlignHorizontal
        Inherit = 0
        Left = 1
        Center = 2
        Right = 3
    End Enum

    Public Enum AlignVertical
        Inherit = 0
        Top = 1
        Middle = 2
        Bottom = 3
    End Enum

    Public Enum CellNotifyEvents
        Change = 0
        ValueChanged = 1
    End Enum

#End Region

End Namespace
