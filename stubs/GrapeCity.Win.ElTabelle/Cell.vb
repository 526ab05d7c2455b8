' Stand-in for the parts of a GrapeCity.Win.ElTabelle.Sheet: Cell, Column and Row (with
' their collections Columns and Rows), the header bands ColumnHeaders and RowHeaders, and
' the ShortCuts table. They hold the sheet's data and settings; the Sheet shows them.

Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelle.Editors

Namespace Global.GrapeCity.Win.ElTabelle

    ''' <summary>
    ''' One cell. Settings left unset (Color.Empty, Nothing) come from its row, then its column,
    ''' then the sheet. Value is what the cell holds (for a combo cell, the item index); Text is
    ''' that value as the cell's editor shows it.
    ''' </summary>
    Public Class Cell
        Friend ReadOnly m_objRow As Row
        Friend m_intColumn As Integer
        Friend m_objValue As Object
        ''' <summary>Text of an editable combo cell that matches no item.</summary>
        Friend m_strFreeText As String
        Friend m_objEditor As CellEditor
        Friend m_clrBack As Color = Color.Empty
        Friend m_clrFore As Color = Color.Empty
        Friend m_clrDisabledBack As Color = Color.Empty
        Friend m_clrDisabledFore As Color = Color.Empty
        Friend m_blnEnabled As Boolean = True
        Friend m_enmAlignVertical As AlignVertical = AlignVertical.Inherit
        Friend m_enmImeMode As ImeMode = ImeMode.Inherit
        Friend BorderLeft As BorderLine
        Friend BorderTop As BorderLine
        Friend BorderRight As BorderLine
        Friend BorderBottom As BorderLine

        Friend Sub New(ByVal objRow As Row, ByVal intColumn As Integer)
            m_objRow = objRow
            m_intColumn = intColumn
        End Sub

        Friend ReadOnly Property Sheet() As Sheet
            Get
                Return m_objRow.m_objSheet
            End Get
        End Property

        Friend ReadOnly Property Column() As Column
            Get
                Return Sheet.m_lstColumns(m_intColumn)
            End Get
        End Property

        Private Sub Changed()
            Sheet.CellChanged()
        End Sub

        ''' <summary>The cell's own editor, else its row's, else its column's.</summary>
        Public Property Editor() As CellEditor
            Get
                If m_objEditor IsNot Nothing Then Return m_objEditor
                If m_objRow.m_objEditor IsNot Nothing Then Return m_objRow.m_objEditor
                Return Column.m_objEditor
            End Get
            Set(ByVal value As CellEditor)
                m_objEditor = value
                Changed()
            End Set
        End Property

        Public Property Value() As Object
            Get
                ' In an editable list a text that is none of its entries is the value itself.
                If m_objValue Is Nothing AndAlso m_strFreeText IsNot Nothing Then Return m_strFreeText
                Return m_objValue
            End Get
            Set(ByVal value As Object)
                SetValueQuiet(value)
                Changed()
            End Set
        End Property

        Friend Sub SetValueQuiet(ByVal value As Object)
            If TypeOf value Is DBNull Then value = Nothing
            Dim objEditor As CellEditor = Editor
            m_objValue = If(objEditor Is Nothing, value, objEditor.Normalize(value))
            m_strFreeText = Nothing
            Dim objCombo As SuperiorComboEditor = TryCast(objEditor, SuperiorComboEditor)
            If m_objValue Is Nothing AndAlso objCombo IsNot Nothing AndAlso objCombo.Editable AndAlso TypeOf value Is String AndAlso CStr(value) <> "" Then m_strFreeText = CStr(value)
        End Sub

        Public Property Text() As String
            Get
                Dim objEditor As CellEditor = Editor
                If objEditor Is Nothing Then
                    If m_objValue Is Nothing Then Return ""
                    Return Convert.ToString(m_objValue)
                End If
                If m_strFreeText IsNot Nothing AndAlso m_objValue Is Nothing Then Return m_strFreeText
                Return objEditor.Display(m_objValue)
            End Get
            Set(ByVal value As String)
                SetTextQuiet(value)
                Changed()
            End Set
        End Property

        ''' <summary>Stores a text as the editor reads it (a number, a date, an item index...).</summary>
        Friend Sub SetTextQuiet(ByVal value As String)
            Dim strText As String = If(value, "")
            Dim objEditor As CellEditor = Editor
            m_strFreeText = Nothing
            If objEditor Is Nothing Then
                m_objValue = strText
            ElseIf TypeOf objEditor Is SuperiorComboEditor Then
                m_objValue = objEditor.Parse(strText)
                If m_objValue Is Nothing AndAlso strText <> "" AndAlso CType(objEditor, SuperiorComboEditor).Editable Then
                    m_strFreeText = strText
                End If
            Else
                m_objValue = objEditor.Parse(strText)
            End If
        End Sub

        Public Property BackColor() As Color
            Get
                If Not m_clrBack.IsEmpty Then Return m_clrBack
                Return Column.BackColor
            End Get
            Set(ByVal value As Color)
                m_clrBack = value
                Changed()
            End Set
        End Property

        Public Property ForeColor() As Color
            Get
                If Not m_clrFore.IsEmpty Then Return m_clrFore
                Return Sheet.ForeColor
            End Get
            Set(ByVal value As Color)
                m_clrFore = value
                Changed()
            End Set
        End Property

        ''' <summary>Back colour while the cell is disabled; unset, the cell keeps its BackColor.</summary>
        Public Property DisabledBackColor() As Color
            Get
                If Not m_clrDisabledBack.IsEmpty Then Return m_clrDisabledBack
                If Not Column.m_clrDisabledBack.IsEmpty Then Return Column.m_clrDisabledBack
                Return BackColor
            End Get
            Set(ByVal value As Color)
                m_clrDisabledBack = value
                Changed()
            End Set
        End Property

        Public Property DisabledForeColor() As Color
            Get
                If Not m_clrDisabledFore.IsEmpty Then Return m_clrDisabledFore
                Return Sheet.DisabledForeColor
            End Get
            Set(ByVal value As Color)
                m_clrDisabledFore = value
                Changed()
            End Set
        End Property

        ''' <summary>A disabled cell cannot be edited and shows its disabled colours.</summary>
        Public Property Enabled() As Boolean
            Get
                Return m_blnEnabled
            End Get
            Set(ByVal value As Boolean)
                m_blnEnabled = value
                Changed()
            End Set
        End Property

        Public Property AlignVertical() As AlignVertical
            Get
                Return m_enmAlignVertical
            End Get
            Set(ByVal value As AlignVertical)
                m_enmAlignVertical = value
                Changed()
            End Set
        End Property

        Public Property ImeMode() As ImeMode
            Get
                If m_enmImeMode <> ImeMode.Inherit Then Return m_enmImeMode
                Return Column.ImeMode
            End Get
            Set(ByVal value As ImeMode)
                m_enmImeMode = value
            End Set
        End Property

        Public Property Tag As Object
        ''' <summary>Copies the settings (not the value) of another cell.</summary>
        Friend Sub CopyFormatFrom(ByVal other As Cell)
            m_objEditor = other.m_objEditor
            m_clrBack = other.m_clrBack
            m_clrFore = other.m_clrFore
            m_clrDisabledBack = other.m_clrDisabledBack
            m_clrDisabledFore = other.m_clrDisabledFore
            m_blnEnabled = other.m_blnEnabled
            m_enmAlignVertical = other.m_enmAlignVertical
            m_enmImeMode = other.m_enmImeMode
            BorderLeft = other.BorderLeft
            BorderTop = other.BorderTop
            BorderRight = other.BorderRight
            BorderBottom = other.BorderBottom
        End Sub

        Friend Sub CopyValueFrom(ByVal other As Cell)
            m_objValue = other.m_objValue
            m_strFreeText = other.m_strFreeText
        End Sub
    End Class

    ''' <summary>One column: its width, visibility, colours, editor and header texts.</summary>
    Public Class Column
        Friend ReadOnly m_objSheet As Sheet
        Friend m_intWidth As Integer = 80
        Friend m_blnHidden As Boolean
        ''' <summary>A locked column takes no typing (set by the sheet layout's Locked setting).</summary>
        Friend m_blnLocked As Boolean
        Friend m_clrBack As Color = Color.Empty
        Friend m_clrDisabledBack As Color = Color.Empty
        Friend m_objEditor As CellEditor
        ''' <summary>The header value of each header row.</summary>
        Friend ReadOnly HeaderValues As New List(Of Object)

        Friend Sub New(ByVal objSheet As Sheet)
            m_objSheet = objSheet
        End Sub

        Public Property Width() As Integer
            Get
                Return m_intWidth
            End Get
            Set(ByVal value As Integer)
                m_intWidth = Math.Max(value, 0)
                m_objSheet.LayoutChanged()
            End Set
        End Property

        Public Property Hidden() As Boolean
            Get
                Return m_blnHidden
            End Get
            Set(ByVal value As Boolean)
                m_blnHidden = value
                m_objSheet.LayoutChanged()
            End Set
        End Property

        Public Property BackColor() As Color
            Get
                If Not m_clrBack.IsEmpty Then Return m_clrBack
                Return m_objSheet.CellBackColor
            End Get
            Set(ByVal value As Color)
                m_clrBack = value
                m_objSheet.CellChanged()
            End Set
        End Property

        Public Property DisabledBackColor() As Color
            Get
                If Not m_clrDisabledBack.IsEmpty Then Return m_clrDisabledBack
                Return BackColor
            End Get
            Set(ByVal value As Color)
                m_clrDisabledBack = value
                m_objSheet.CellChanged()
            End Set
        End Property

        ''' <summary>The editor of every cell of the column that has none of its own.</summary>
        Public Property Editor() As CellEditor
            Get
                Return m_objEditor
            End Get
            Set(ByVal value As CellEditor)
                m_objEditor = value
                m_objSheet.CellChanged()
            End Set
        End Property

        Public Property ImeMode As ImeMode = ImeMode.NoControl
        Public Property Tag As Object

        Friend Sub CopySettingsFrom(ByVal other As Column)
            m_intWidth = other.m_intWidth
            m_blnHidden = other.m_blnHidden
            m_clrBack = other.m_clrBack
            m_clrDisabledBack = other.m_clrDisabledBack
            m_objEditor = other.m_objEditor
            ImeMode = other.ImeMode
            Tag = other.Tag
        End Sub
    End Class

    ''' <summary>One row: its cells, height, visibility, row-wide settings and a Tag for the caller's data.</summary>
    Public Class Row
        Friend ReadOnly m_objSheet As Sheet
        Friend ReadOnly Cells As New List(Of Cell)
        Friend m_intIndex As Integer
        Friend m_intHeight As Integer = -1
        Friend m_blnHidden As Boolean
        Friend m_objEditor As CellEditor
        Friend m_enmAlignHorizontal As AlignHorizontal = AlignHorizontal.Inherit
        Friend m_objFont As Font

        Friend Sub New(ByVal objSheet As Sheet, ByVal intColumns As Integer)
            m_objSheet = objSheet
            For i As Integer = 0 To intColumns - 1
                Cells.Add(New Cell(Me, i))
            Next
        End Sub

        Public Property Tag As Object
        ''' <summary>The row height in pixels; rows never set take the sheet's row height.</summary>
        Public Property Height() As Integer
            Get
                If m_intHeight > 0 Then Return m_intHeight
                Return m_objSheet.DefaultRowHeight
            End Get
            Set(ByVal value As Integer)
                m_intHeight = Math.Max(value, 3)
                m_objSheet.LayoutChanged()
            End Set
        End Property

        Public Property Hidden() As Boolean
            Get
                Return m_blnHidden
            End Get
            Set(ByVal value As Boolean)
                m_blnHidden = value
                m_objSheet.LayoutChanged()
            End Set
        End Property

        Public Property Editor() As CellEditor
            Get
                Return m_objEditor
            End Get
            Set(ByVal value As CellEditor)
                m_objEditor = value
                m_objSheet.CellChanged()
            End Set
        End Property

        Public Property AlignHorizontal() As AlignHorizontal
            Get
                Return m_enmAlignHorizontal
            End Get
            Set(ByVal value As AlignHorizontal)
                m_enmAlignHorizontal = value
                m_objSheet.CellChanged()
            End Set
        End Property

        ''' <summary>The font of the row's cells; Nothing uses the sheet's.</summary>
        Public Property Font() As Font
            Get
                Return If(m_objFont, m_objSheet.Font)
            End Get
            Set(ByVal value As Font)
                m_objFont = value
                m_objSheet.CellChanged()
            End Set
        End Property

        ''' <summary>True when the row, or a cell of it, is selected in the sheet.</summary>
        Public ReadOnly Property Selected() As Boolean
            Get
                Return m_objSheet.IsRowSelected(m_intIndex)
            End Get
        End Property

        ''' <summary>The height that shows every line of the row's visible cells.</summary>
        Public ReadOnly Property MaxContentHeight() As Integer
            Get
                Dim intMax As Integer = m_objSheet.DefaultRowHeight
                For Each objCell As Cell In Cells
                    If objCell.Column.m_blnHidden Then Continue For
                    Dim strText As String = objCell.Text
                    If strText = "" Then Continue For
                    Dim intWidth As Integer = Math.Max(m_objSheet.MergedWidth(objCell.m_intColumn, m_intIndex) - 4, 1)
                    Dim szText As Size = TextRenderer.MeasureText(strText, Font, New Size(intWidth, Integer.MaxValue), _
                                                                  TextFormatFlags.WordBreak Or TextFormatFlags.NoPrefix)
                    intMax = Math.Max(intMax, szText.Height + 6)
                Next
                Return intMax
            End Get
        End Property

        ''' <summary>Draws lines around and inside the whole row.</summary>
        Public Sub SetBorder(ByVal borderLine As BorderLine, ByVal borders As Borders)
            m_objSheet.SetBorder(New Range(0, m_intIndex, m_objSheet.MaxColumns - 1, m_intIndex), borderLine, borders)
        End Sub
    End Class

    ''' <summary>The columns of a sheet, by index.</summary>
    Public Class Columns
        Private ReadOnly m_objSheet As Sheet

        Friend Sub New(ByVal objSheet As Sheet)
            m_objSheet = objSheet
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                If index < 0 OrElse index >= m_objSheet.m_lstColumns.Count Then
                    Throw New ArgumentOutOfRangeException("index", index, "No such column.")
                End If
                Return m_objSheet.m_lstColumns(index)
            End Get
        End Property
    End Class

    ''' <summary>The rows of a sheet, by index.</summary>
    Public Class Rows
        Private ReadOnly m_objSheet As Sheet

        Friend Sub New(ByVal objSheet As Sheet)
            m_objSheet = objSheet
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                If index < 0 OrElse index >= m_objSheet.m_lstRows.Count Then
                    Throw New ArgumentOutOfRangeException("index", index, "No such row.")
                End If
                Return m_objSheet.m_lstRows(index)
            End Get
        End Property

        ''' <summary>Gives every row, and the rows added later, the height h.</summary>
        Public Sub SetAllRowsHeight(ByVal height As Integer)
            m_objSheet.DefaultRowHeight = height
            For Each objRow As Row In m_objSheet.m_lstRows
                objRow.m_intHeight = -1
            Next
            m_objSheet.LayoutChanged()
        End Sub
    End Class

    ''' <summary>One cell of the column header band.</summary>
    Public Class HeaderCell
        Private ReadOnly m_objColumn As Column
        Private ReadOnly m_intRow As Integer

        Friend Sub New(ByVal objColumn As Column, ByVal intRow As Integer)
            m_objColumn = objColumn
            m_intRow = intRow
        End Sub

        Public Property Value() As Object
            Get
                Return m_objColumn.HeaderValues(m_intRow)
            End Get
            Set(ByVal value As Object)
                m_objColumn.HeaderValues(m_intRow) = If(value, "")
                m_objColumn.m_objSheet.CellChanged()
            End Set
        End Property

        ''' <summary>The header text as shown.</summary>
        Public ReadOnly Property Caption() As String
            Get
                Return Convert.ToString(m_objColumn.HeaderValues(m_intRow))
            End Get
        End Property
    End Class

    ''' <summary>The column header band: one or more header rows over the columns, with merges.</summary>
    Public Class ColumnHeaders
        Private ReadOnly m_objSheet As Sheet
        Private m_intMaxRows As Integer = 1
        Private m_objFont As Font
        Friend ReadOnly Merges As New List(Of Range)

        Public Event HeaderClick As ClickEventHandler
        Public Event HeaderDoubleClick As ClickEventHandler

        Friend Sub New(ByVal objSheet As Sheet)
            m_objSheet = objSheet
        End Sub

        Default Public ReadOnly Property Item(ByVal column As Integer, ByVal row As Integer) As HeaderCell
            Get
                If row < 0 OrElse row >= m_intMaxRows Then Throw New ArgumentOutOfRangeException("row", row, "No such header row.")
                Return New HeaderCell(m_objSheet.Columns(column), row)
            End Get
        End Property

        ''' <summary>The first header row of a column.</summary>
        Default Public ReadOnly Property Item(ByVal column As Integer) As HeaderCell
            Get
                Return Item(column, 0)
            End Get
        End Property

        ''' <summary>Number of header rows.</summary>
        Public Property MaxRows() As Integer
            Get
                Return m_intMaxRows
            End Get
            Set(ByVal value As Integer)
                m_intMaxRows = Math.Max(value, 1)
                For Each objColumn As Column In m_objSheet.m_lstColumns
                    FitHeader(objColumn)
                Next
                m_objSheet.LayoutChanged()
            End Set
        End Property

        Public ReadOnly Property MaxColumns() As Integer
            Get
                Return m_objSheet.MaxColumns
            End Get
        End Property

        Public Property Font() As Font
            Get
                Return If(m_objFont, m_objSheet.Font)
            End Get
            Set(ByVal value As Font)
                m_objFont = value
                m_objSheet.LayoutChanged()
            End Set
        End Property

        ''' <summary>Whether the user may drag column widths.</summary>
        Public Property AllowResize As Boolean = True
        ''' <summary>Shows the header cells of the range as one; the top-left one gives the text.</summary>
        Public Sub Merge(ByVal range As Range)
            Dim objRange As Range = range.Resolve(m_objSheet.MaxColumns, m_intMaxRows)
            Merges.RemoveAll(Function(r) r.Intersects(objRange))
            If objRange.FirstColumn <> objRange.LastColumn OrElse objRange.FirstRow <> objRange.LastRow Then Merges.Add(objRange)
            m_objSheet.CellChanged()
        End Sub

        Friend Function MergeAt(ByVal intCol As Integer, ByVal intRow As Integer) As Range
            For Each objRange As Range In Merges
                If objRange.Contains(intCol, intRow) Then Return objRange
            Next
            Return Nothing
        End Function

        Friend Sub FitHeader(ByVal objColumn As Column)
            While objColumn.HeaderValues.Count < m_intMaxRows
                objColumn.HeaderValues.Add("")
            End While
            While objColumn.HeaderValues.Count > m_intMaxRows
                objColumn.HeaderValues.RemoveAt(objColumn.HeaderValues.Count - 1)
            End While
        End Sub

        Friend Sub OnHeaderClick(ByVal e As ClickEventArgs)
            RaiseEvent HeaderClick(m_objSheet, e)
        End Sub

        Friend Sub OnHeaderDoubleClick(ByVal e As ClickEventArgs)
            RaiseEvent HeaderDoubleClick(m_objSheet, e)
        End Sub
    End Class

    ''' <summary>The row header band: row numbers at the left of the rows.</summary>
    Public Class RowHeaders
        Private ReadOnly m_objSheet As Sheet
        Private m_blnVisible As Boolean = True
        Private m_objFont As Font
        Public Event HeaderDoubleClick As ClickEventHandler

        Friend Sub New(ByVal objSheet As Sheet)
            m_objSheet = objSheet
        End Sub

        Public Property Visible() As Boolean
            Get
                Return m_blnVisible
            End Get
            Set(ByVal value As Boolean)
                m_blnVisible = value
                m_objSheet.LayoutChanged()
            End Set
        End Property

        ''' <summary>Whether the header of the active row is drawn highlighted.</summary>
        Public Property HighLight As Boolean

        Public Property Font() As Font
            Get
                Return If(m_objFont, m_objSheet.Font)
            End Get
            Set(ByVal value As Font)
                m_objFont = value
                m_objSheet.LayoutChanged()
            End Set
        End Property

        ''' <summary>Whether the user may drag row heights.</summary>
        Public Property AllowResize As Boolean = True

        Friend Sub OnHeaderDoubleClick(ByVal e As ClickEventArgs)
            RaiseEvent HeaderDoubleClick(m_objSheet, e)
        End Sub
    End Class

    ''' <summary>Keys bound to lists of actions (KeyAction values) that the sheet runs instead of the key's own meaning.</summary>
    Public Class ShortCuts
        Private ReadOnly m_dicKeys As New Dictionary(Of Keys, Integer())

        Public Sub Add(ByVal key As Keys, ByVal actions As Integer())
            m_dicKeys(key) = If(actions, New Integer() {})
        End Sub

        Default Public ReadOnly Property Item(ByVal key As Keys) As Integer()
            Get
                Dim intActions() As Integer = Nothing
                If m_dicKeys.TryGetValue(key, intActions) Then Return intActions
                Return Nothing
            End Get
        End Property
    End Class

End Namespace
