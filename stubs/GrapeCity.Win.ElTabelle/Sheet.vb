' Stand-in for GrapeCity.Win.ElTabelle.Sheet, the grid control, standing on a WinForms
' DataGridView. The sheet keeps its own rows of Cells (values, editors, colours, merges,
' borders); the DataGridView, in virtual mode, only shows them and takes the mouse and keys.
' Cells are edited in a TextBox or ComboBox laid over the active cell, through the cell's
' editor. Events: LeaveCell/EnteredCell when the user moves, CellNotify/ValueChanged/LeaveEdit
' around an edit, CellDoubleClick, the header clicks and KeyDown.

Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelle.Editors
Imports Act = GrapeCity.Win.ElTabelle.KeyAction

Namespace Global.GrapeCity.Win.ElTabelle

    <DesignerCategory("Code")>
    Public Class Sheet
        Inherits Control
        Implements ISupportInitialize

        Friend ReadOnly m_lstRows As New List(Of Row)
        Friend ReadOnly m_lstColumns As New List(Of Column)
        Friend ReadOnly m_lstMerges As New List(Of Range)
        Private ReadOnly m_objColumns As Columns
        Private ReadOnly m_objRows As Rows
        Private ReadOnly m_objColumnHeaders As ColumnHeaders
        Private ReadOnly m_objRowHeaders As RowHeaders
        Private ReadOnly m_objShortCuts As New ShortCuts
        Friend ReadOnly m_grdView As SheetGrid
        Private m_objActive As New Position(0, 0)
        Private m_blnRedraw As Boolean = True
        Private m_blnLayoutDirty As Boolean
        Private m_intInitDepth As Integer
        Private m_blnSyncing As Boolean
        Private m_intDefaultRowHeight As Integer = -1
        Private m_objDataSource As Object
        Private m_objData As SheetData
        Private m_enmSelectionType As SelectionType = SelectionType.Range
        Private m_blnAutoExtendLastColumn As Boolean

        ' The edit in progress: the control laid over the cell, and where.
        Private m_ctlEdit As Control
        Private m_objEditPos As Position
        Public Event CellDoubleClick As ClickEventHandler
        Public Event LeaveCell As LeaveCellEventHandler
        Public Event EnteredCell As EventHandler
        Public Event ValueChanged As ValueChangedEventHandler
        Public Event CellNotify As CellNotifyEventHandler
        Public Event LeaveEdit As LeaveEditEventHandler

        Public Sub New()
            m_objColumns = New Columns(Me)
            m_objRows = New Rows(Me)
            m_objColumnHeaders = New ColumnHeaders(Me)
            m_objRowHeaders = New RowHeaders(Me)
            SetStyle(ControlStyles.Selectable, True)
            m_grdView = New SheetGrid(Me)
            m_grdView.Dock = DockStyle.Fill
            Controls.Add(m_grdView)
            Size = New Size(240, 150)
        End Sub

#Region " Cells, columns, rows "

        Default Public ReadOnly Property Item(ByVal column As Integer, ByVal row As Integer) As Cell
            Get
                If row < 0 OrElse row >= m_lstRows.Count Then Throw New ArgumentOutOfRangeException("row", row, "No such row.")
                If column < 0 OrElse column >= m_lstColumns.Count Then Throw New ArgumentOutOfRangeException("column", column, "No such column.")
                Return m_lstRows(row).Cells(column)
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal column As Integer, ByVal row As Integer) As Cell
            Get
                Return Item(column, row)
            End Get
        End Property

        ''' <summary>The cell at ActivePosition; Nothing while the sheet has no cells.</summary>
        Public ReadOnly Property ActiveCell() As Cell
            Get
                If m_objActive.Row >= m_lstRows.Count OrElse m_objActive.Column >= m_lstColumns.Count Then Return Nothing
                Return m_lstRows(m_objActive.Row).Cells(m_objActive.Column)
            End Get
        End Property

        ''' <summary>
        ''' The active cell, row -1 while the sheet has no rows. Setting it moves the cursor without
        ''' raising LeaveCell/EnteredCell.
        ''' </summary>
        Public Property ActivePosition() As Position
            Get
                If m_lstRows.Count = 0 Then Return New Position(m_objActive.Column, -1)
                Return m_objActive
            End Get
            Set(ByVal value As Position)
                If value Is Nothing Then Return
                EndEdit(True, False)
                m_objActive = New Position(Math.Max(value.Column, 0), Math.Max(value.Row, 0))
                ShowActiveCell()
            End Set
        End Property

        Public ReadOnly Property Columns() As Columns
            Get
                Return m_objColumns
            End Get
        End Property

        Public ReadOnly Property Rows() As Rows
            Get
                Return m_objRows
            End Get
        End Property

        Public ReadOnly Property ColumnHeaders() As ColumnHeaders
            Get
                Return m_objColumnHeaders
            End Get
        End Property

        Public ReadOnly Property RowHeaders() As RowHeaders
            Get
                Return m_objRowHeaders
            End Get
        End Property

        Public ReadOnly Property ShortCuts() As ShortCuts
            Get
                Return m_objShortCuts
            End Get
        End Property

        ''' <summary>Number of rows; more adds empty rows at the end, fewer drops the last ones.</summary>
        Public Property MaxRows() As Integer
            Get
                Return m_lstRows.Count
            End Get
            Set(ByVal value As Integer)
                EndEdit(True, False)
                value = Math.Max(value, 0)
                If value < m_lstRows.Count Then
                    m_lstRows.RemoveRange(value, m_lstRows.Count - value)
                    m_lstMerges.RemoveAll(Function(r) r.LastRow >= value)
                End If
                While m_lstRows.Count < value
                    m_lstRows.Add(New Row(Me, m_lstColumns.Count) With {.m_intIndex = m_lstRows.Count})
                End While
                LayoutChanged()
            End Set
        End Property

        ''' <summary>Number of columns; more adds empty columns at the right, fewer drops the last ones.</summary>
        Public Property MaxColumns() As Integer
            Get
                Return m_lstColumns.Count
            End Get
            Set(ByVal value As Integer)
                EndEdit(True, False)
                value = Math.Max(value, 0)
                If value < m_lstColumns.Count Then
                    RemoveColumn(value, m_lstColumns.Count - value, False)
                    Return
                End If
                While m_lstColumns.Count < value
                    Dim objColumn As New Column(Me)
                    m_objColumnHeaders.FitHeader(objColumn)
                    m_lstColumns.Add(objColumn)
                    For Each objRow As Row In m_lstRows
                        objRow.Cells.Add(New Cell(objRow, m_lstColumns.Count - 1))
                    Next
                End While
                LayoutChanged()
            End Set
        End Property

#End Region

#Region " Settings "

        ''' <summary>False stops the sheet from repainting until it is set True again.</summary>
        <Browsable(False)>
        Public Property Redraw() As Boolean
            Get
                Return m_blnRedraw
            End Get
            Set(ByVal value As Boolean)
                m_blnRedraw = value
                If value Then
                    If m_blnLayoutDirty Then SyncView()
                    m_grdView.Invalidate()
                End If
            End Set
        End Property

        ''' <summary>
        ''' A DataTable: its rows become the sheet's rows, its columns fill the sheet's columns by
        ''' position (adding columns when it has more). Nothing empties the sheet of rows.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property DataSource() As Object
            Get
                Return m_objDataSource
            End Get
            Set(ByVal value As Object)
                If value IsNot Nothing AndAlso Not TypeOf value Is DataTable Then Throw New ArgumentException("DataSource takes a DataTable.")
                Dim tblData As DataTable = CType(value, DataTable)
                m_objDataSource = value
                Dim blnRedraw As Boolean = m_blnRedraw
                m_blnRedraw = False
                Try
                    MaxRows = 0
                    m_lstMerges.Clear()
                    If tblData IsNot Nothing Then
                        If tblData.Columns.Count > MaxColumns Then MaxColumns = tblData.Columns.Count
                        MaxRows = tblData.Rows.Count
                        For intRow As Integer = 0 To tblData.Rows.Count - 1
                            Dim objCells As List(Of Cell) = m_lstRows(intRow).Cells
                            Dim objItems() As Object = tblData.Rows(intRow).ItemArray
                            For intCol As Integer = 0 To objItems.Length - 1
                                objCells(intCol).SetValueQuiet(objItems(intCol))
                            Next
                        Next
                    End If
                Finally
                    Redraw = blnRedraw
                End Try
            End Set
        End Property

        ''' <summary>The designer layout of the sheet (columns, header texts, widths...).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Data() As SheetData
            Get
                Return m_objData
            End Get
            Set(ByVal value As SheetData)
                m_objData = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property

        Public Property EditType As EditType = EditType.None
        ''' <summary>True while a cell is being edited.</summary>
        <Browsable(False)>
        Public ReadOnly Property EditState() As Boolean
            Get
                Return m_ctlEdit IsNot Nothing
            End Get
        End Property

        Public Property ViewMode As ViewMode = ViewMode.Normal

        Public Property SelectionType() As SelectionType
            Get
                Return m_enmSelectionType
            End Get
            Set(ByVal value As SelectionType)
                m_enmSelectionType = value
                m_grdView.SelectionMode = If(value = SelectionType.Row, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
                m_grdView.MultiSelect = (value <> SelectionType.Column)
            End Set
        End Property

        Public Property SelectableArea As SelectableArea = SelectableArea.Data

        Public Property ScrollBars() As ScrollBars
            Get
                Return m_grdView.ScrollBars
            End Get
            Set(ByVal value As ScrollBars)
                m_grdView.ScrollBars = value
            End Set
        End Property

        ''' <summary>Whether an edit started without a typed key selects the whole text.</summary>
        Public Property HighlightEditText As Boolean
        ''' <summary>Whether Ctrl+C / Ctrl+V copy and paste cell texts.</summary>
        Public Property AllowClipboard As Boolean
        ''' <summary>Whether the last visible column widens to fill the sheet.</summary>
        Public Property AutoExtendLastColumn() As Boolean
            Get
                Return m_blnAutoExtendLastColumn
            End Get
            Set(ByVal value As Boolean)
                m_blnAutoExtendLastColumn = value
                LayoutChanged()
            End Set
        End Property

        ''' <summary>Whether the selection stays shown while the sheet does not have the focus.</summary>
        Public Property KeepHighlighted As Boolean = True
        Public Property DisabledForeColor As Color = SystemColors.GrayText
        ''' <summary>Back colour of cells whose column sets none.</summary>
        Friend ReadOnly Property CellBackColor() As Color
            Get
                Return SystemColors.Window
            End Get
        End Property

        Friend Property DefaultRowHeight() As Integer
            Get
                If m_intDefaultRowHeight > 0 Then Return m_intDefaultRowHeight
                Return Font.Height + 7
            End Get
            Set(ByVal value As Integer)
                m_intDefaultRowHeight = Math.Max(value, 3)
            End Set
        End Property

#End Region

#Region " Operations "

        ''' <summary>Inserts an empty row at index row; with redraw the sheet repaints at once.</summary>
        Public Sub InsertRow(ByVal row As Integer, ByVal redraw As Boolean)
            EndEdit(True, False)
            row = Math.Min(Math.Max(row, 0), m_lstRows.Count)
            m_lstRows.Insert(row, New Row(Me, m_lstColumns.Count))
            For i As Integer = 0 To m_lstMerges.Count - 1
                If m_lstMerges(i).FirstRow >= row Then m_lstMerges(i) = m_lstMerges(i).Offset(0, 1)
            Next
            ReindexRows()
            If m_objActive.Row >= row AndAlso m_objActive.Row < m_lstRows.Count - 1 Then m_objActive = New Position(m_objActive.Column, m_objActive.Row + 1)
            LayoutChanged(redraw)
        End Sub

        ''' <summary>Removes count rows from index row.</summary>
        Public Sub RemoveRow(ByVal row As Integer, ByVal count As Integer)
            EndEdit(True, False)
            If row < 0 OrElse row >= m_lstRows.Count OrElse count <= 0 Then Return
            count = Math.Min(count, m_lstRows.Count - row)
            m_lstRows.RemoveRange(row, count)
            Dim intLast As Integer = row + count - 1
            m_lstMerges.RemoveAll(Function(r) r.LastRow >= row AndAlso r.FirstRow <= intLast)
            For i As Integer = 0 To m_lstMerges.Count - 1
                If m_lstMerges(i).FirstRow > intLast Then m_lstMerges(i) = m_lstMerges(i).Offset(0, -count)
            Next
            ReindexRows()
            ClampActive()
            LayoutChanged()
        End Sub

        ''' <summary>Removes count columns from index column; with redraw the sheet repaints at once.</summary>
        Public Sub RemoveColumn(ByVal column As Integer, ByVal count As Integer, ByVal redraw As Boolean)
            EndEdit(True, False)
            If column < 0 OrElse column >= m_lstColumns.Count OrElse count <= 0 Then Return
            count = Math.Min(count, m_lstColumns.Count - column)
            m_lstColumns.RemoveRange(column, count)
            For Each objRow As Row In m_lstRows
                objRow.Cells.RemoveRange(column, count)
                For i As Integer = column To objRow.Cells.Count - 1
                    objRow.Cells(i).m_intColumn = i
                Next
            Next
            Dim intLast As Integer = column + count - 1
            For Each lstMerges As List(Of Range) In New List(Of Range)() {m_lstMerges, m_objColumnHeaders.Merges}
                lstMerges.RemoveAll(Function(r) r.LastColumn >= column AndAlso r.FirstColumn <= intLast)
                For i As Integer = 0 To lstMerges.Count - 1
                    If lstMerges(i).FirstColumn > intLast Then lstMerges(i) = lstMerges(i).Offset(-count, 0)
                Next
            Next
            ClampActive()
            LayoutChanged(redraw)
        End Sub

        ''' <summary>Shows the cells of the range as one; the top-left cell gives the value.</summary>
        Public Sub Merge(ByVal range As Range)
            Dim objRange As Range = range.Resolve(MaxColumns, MaxRows)
            m_lstMerges.RemoveAll(Function(r) r.Intersects(objRange))
            If objRange.FirstColumn <> objRange.LastColumn OrElse objRange.FirstRow <> objRange.LastRow Then m_lstMerges.Add(objRange)
            CellChanged()
        End Sub

        Friend Function MergeAt(ByVal intCol As Integer, ByVal intRow As Integer) As Range
            For Each objRange As Range In m_lstMerges
                If objRange.Contains(intCol, intRow) Then Return objRange
            Next
            Return Nothing
        End Function

        ''' <summary>The first cell of the merge that covers the position, else the position itself.</summary>
        Private Function MergeFirst(ByVal objPos As Position) As Position
            Dim objRange As Range = MergeAt(objPos.Column, objPos.Row)
            Return If(objRange Is Nothing, objPos, New Position(objRange.FirstColumn, objRange.FirstRow))
        End Function

        ''' <summary>Sets the lines of a range: its outer edges and the lines between its cells, as borders names.</summary>
        Public Sub SetBorder(ByVal range As Range, ByVal borderLine As BorderLine, ByVal borders As Borders)
            Dim objRange As Range = range.Resolve(MaxColumns, MaxRows)
            Dim objLine As BorderLine = If(borderLine IsNot Nothing AndAlso borderLine.Style <> BorderLineStyle.None, borderLine, Nothing)
            For intRow As Integer = Math.Max(objRange.FirstRow, 0) To Math.Min(objRange.LastRow, MaxRows - 1)
                For intCol As Integer = Math.Max(objRange.FirstColumn, 0) To Math.Min(objRange.LastColumn, MaxColumns - 1)
                    Dim objCell As Cell = m_lstRows(intRow).Cells(intCol)
                    Dim blnLeft As Boolean = (intCol = objRange.FirstColumn)
                    Dim blnRight As Boolean = (intCol = objRange.LastColumn)
                    Dim blnTop As Boolean = (intRow = objRange.FirstRow)
                    Dim blnBottom As Boolean = (intRow = objRange.LastRow)
                    If (borders And If(blnLeft, Borders.EdgeLeft, Borders.InsideVertical)) <> 0 Then objCell.BorderLeft = objLine
                    If (borders And If(blnRight, Borders.EdgeRight, Borders.InsideVertical)) <> 0 Then objCell.BorderRight = objLine
                    If (borders And If(blnTop, Borders.EdgeTop, Borders.InsideHorizontal)) <> 0 Then objCell.BorderTop = objLine
                    If (borders And If(blnBottom, Borders.EdgeBottom, Borders.InsideHorizontal)) <> 0 Then objCell.BorderBottom = objLine
                Next
            Next
            CellChanged()
        End Sub

        ''' <summary>Copies a block of this sheet to another place of it.</summary>
        Public Sub Copy(ByVal range As Range, ByVal position As Position, ByVal mode As DataTransferMode)
            Copy(Me, range, position, mode)
        End Sub

        ''' <summary>
        ''' Copies a block of the source sheet into this one at position: values (Values) and cell
        ''' settings (Formats). Where the block spans whole columns or rows of the source, their
        ''' column or row settings (width, hidden, editor...) come too with Formats. The sheet
        ''' does not grow: cells that fall outside it are left out.
        ''' </summary>
        Public Sub Copy(ByVal source As Sheet, ByVal range As Range, ByVal position As Position, ByVal mode As DataTransferMode)
            EndEdit(True, False)
            Dim objRange As Range = range.Resolve(source.MaxColumns, source.MaxRows)
            Dim blnValues As Boolean = (mode And DataTransferMode.Values) <> 0
            Dim blnFormats As Boolean = (mode And DataTransferMode.Formats) <> 0
            ' Read the whole block first, so that overlapping copies within one sheet stay right.
            Dim objBlock As New List(Of Cell())
            For intRow As Integer = objRange.FirstRow To Math.Min(objRange.LastRow, source.MaxRows - 1)
                Dim objLine As New List(Of Cell)
                For intCol As Integer = objRange.FirstColumn To Math.Min(objRange.LastColumn, source.MaxColumns - 1)
                    Dim objCopy As New Cell(source.m_lstRows(intRow), intCol)
                    objCopy.CopyValueFrom(source.m_lstRows(intRow).Cells(intCol))
                    objCopy.CopyFormatFrom(source.m_lstRows(intRow).Cells(intCol))
                    objLine.Add(objCopy)
                Next
                objBlock.Add(objLine.ToArray)
            Next
            For intRow As Integer = 0 To objBlock.Count - 1
                Dim intTargetRow As Integer = position.Row + intRow
                If intTargetRow < 0 OrElse intTargetRow >= MaxRows Then Continue For
                For intCol As Integer = 0 To objBlock(intRow).Length - 1
                    Dim intTargetCol As Integer = position.Column + intCol
                    If intTargetCol < 0 OrElse intTargetCol >= MaxColumns Then Continue For
                    Dim objTarget As Cell = m_lstRows(intTargetRow).Cells(intTargetCol)
                    If blnFormats Then objTarget.CopyFormatFrom(objBlock(intRow)(intCol))
                    If blnValues Then objTarget.CopyValueFrom(objBlock(intRow)(intCol))
                Next
            Next
            If blnFormats AndAlso objRange.FirstRow = 0 AndAlso objRange.LastRow >= source.MaxRows - 1 AndAlso position.Row = 0 Then
                For intCol As Integer = objRange.FirstColumn To Math.Min(objRange.LastColumn, source.MaxColumns - 1)
                    Dim intTargetCol As Integer = position.Column + intCol - objRange.FirstColumn
                    If intTargetCol >= 0 AndAlso intTargetCol < MaxColumns AndAlso source IsNot Me Then
                        m_lstColumns(intTargetCol).CopySettingsFrom(source.m_lstColumns(intCol))
                    End If
                Next
            End If
            If blnFormats AndAlso objRange.FirstColumn = 0 AndAlso objRange.LastColumn >= source.MaxColumns - 1 Then
                For intRow As Integer = objRange.FirstRow To Math.Min(objRange.LastRow, source.MaxRows - 1)
                    Dim intTargetRow As Integer = position.Row + intRow - objRange.FirstRow
                    If intTargetRow >= 0 AndAlso intTargetRow < MaxRows Then
                        Dim objFrom As Row = source.m_lstRows(intRow)
                        Dim objTo As Row = m_lstRows(intTargetRow)
                        objTo.m_intHeight = objFrom.m_intHeight
                        objTo.m_blnHidden = objFrom.m_blnHidden
                        objTo.m_objEditor = objFrom.m_objEditor
                        objTo.m_enmAlignHorizontal = objFrom.m_enmAlignHorizontal
                        objTo.m_objFont = objFrom.m_objFont
                    End If
                Next
            End If
            LayoutChanged()
        End Sub

        ''' <summary>
        ''' Sorts the rows by the keys in order: numbers by size, texts by character codes (letter
        ''' case counting only where the key says so), empty cells first. Rows equal on every key
        ''' keep their order. Each row moves whole, with its settings and Tag.
        ''' </summary>
        Public Sub Sort(ByVal sortItems As SortItem())
            EndEdit(True, False)
            Dim objKeys As SortItem() = sortItems.Where(Function(k) k IsNot Nothing AndAlso k.Column >= 0 AndAlso k.Column < MaxColumns).ToArray
            If objKeys.Length = 0 OrElse m_lstRows.Count < 2 Then Return
            Dim objOrder As Row() = m_lstRows.ToArray
            Dim intPos As Integer() = Enumerable.Range(0, objOrder.Length).ToArray
            Array.Sort(intPos, Function(a As Integer, b As Integer) As Integer
                                   For Each objKey As SortItem In objKeys
                                       Dim intResult As Integer = CompareCells(objOrder(a).Cells(objKey.Column), objOrder(b).Cells(objKey.Column), objKey.CaseSensitive)
                                       If intResult <> 0 Then Return If(objKey.Order = SortOrder.Descending, -intResult, intResult)
                                   Next
                                   Return a.CompareTo(b)
                               End Function)
            m_lstRows.Clear()
            For Each i As Integer In intPos
                m_lstRows.Add(objOrder(i))
            Next
            ReindexRows()
            LayoutChanged()
        End Sub

        Private Shared Function CompareCells(ByVal objA As Cell, ByVal objB As Cell, ByVal blnCase As Boolean) As Integer
            Dim objX As Object = objA.Value
            Dim objY As Object = objB.Value
            Dim blnEmptyX As Boolean = CellEditor.IsEmpty(objX)
            Dim blnEmptyY As Boolean = CellEditor.IsEmpty(objY)
            If blnEmptyX OrElse blnEmptyY Then Return blnEmptyY.CompareTo(blnEmptyX)
            Dim decX, decY As Decimal
            If Not TypeOf objX Is String AndAlso Not TypeOf objY Is String _
               AndAlso NumberEditor.TryToDecimal(objX, decX) AndAlso NumberEditor.TryToDecimal(objY, decY) Then
                Return decX.CompareTo(decY)
            End If
            If TypeOf objX Is Date AndAlso TypeOf objY Is Date Then Return CDate(objX).CompareTo(CDate(objY))
            Return String.Compare(objA.Text, objB.Text, If(blnCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Runs one keyboard action on the sheet, as a shortcut key would.</summary>
        Public Sub KeyAction(ByVal action As KeyAction)
            RunAction(action)
        End Sub

        Public Shadows Function Focus() As Boolean
            Return m_grdView.Focus()
        End Function

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            m_grdView.Focus()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            m_grdView.Font = Font
            LayoutChanged()
        End Sub

        Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
            MyBase.OnForeColorChanged(e)
            CellChanged()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            EndEdit(True, False)
            If m_blnAutoExtendLastColumn Then LayoutChanged()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_intInitDepth += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_intInitDepth = Math.Max(m_intInitDepth - 1, 0)
            If m_intInitDepth = 0 Then LayoutChanged()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then EndEdit(False, False)
            MyBase.Dispose(disposing)
        End Sub

#End Region

#Region " Keeping the view in step "

        Friend Sub CellChanged()
            If m_blnRedraw AndAlso m_intInitDepth = 0 Then m_grdView.Invalidate()
        End Sub

        Friend Sub LayoutChanged(Optional ByVal blnNow As Boolean = False)
            If (m_blnRedraw AndAlso m_intInitDepth = 0) OrElse blnNow Then
                SyncView()
            Else
                m_blnLayoutDirty = True
            End If
        End Sub

        Private Sub ReindexRows()
            For i As Integer = 0 To m_lstRows.Count - 1
                m_lstRows(i).m_intIndex = i
            Next
        End Sub

        Private Sub ClampActive()
            Dim intRow As Integer = Math.Min(m_objActive.Row, Math.Max(m_lstRows.Count - 1, 0))
            Dim intCol As Integer = Math.Min(m_objActive.Column, Math.Max(m_lstColumns.Count - 1, 0))
            If intRow <> m_objActive.Row OrElse intCol <> m_objActive.Column Then m_objActive = New Position(intCol, intRow)
        End Sub

        ''' <summary>Gives the DataGridView the sheet's columns, rows, sizes and active cell.</summary>
        Private Sub SyncView()
            m_blnLayoutDirty = False
            m_blnSyncing = True
            Try
                ClampActive()
                Dim grd As SheetGrid = m_grdView
                If m_lstColumns.Count = 0 Then grd.RowCount = 0
                If grd.ColumnCount <> m_lstColumns.Count Then
                    If m_lstColumns.Count < grd.ColumnCount Then grd.RowCount = 0
                    grd.ColumnCount = m_lstColumns.Count
                End If
                grd.RowHeadersVisible = m_objRowHeaders.Visible
                grd.RowHeadersWidth = Math.Max(TextRenderer.MeasureText(Math.Max(m_lstRows.Count, 1).ToString, m_objRowHeaders.Font, Size.Empty, TextFormatFlags.NoPadding).Width + 8, 16)
                Dim intWidths As Integer = If(m_objRowHeaders.Visible, grd.RowHeadersWidth, 0)
                Dim intLastVisible As Integer = -1
                For i As Integer = 0 To m_lstColumns.Count - 1
                    Dim objColumn As Column = m_lstColumns(i)
                    Dim dgc As DataGridViewColumn = grd.Columns(i)
                    If dgc.SortMode <> DataGridViewColumnSortMode.NotSortable Then dgc.SortMode = DataGridViewColumnSortMode.NotSortable
                    If dgc.Visible = objColumn.m_blnHidden Then dgc.Visible = Not objColumn.m_blnHidden
                    dgc.Resizable = If(m_objColumnHeaders.AllowResize, DataGridViewTriState.True, DataGridViewTriState.False)
                    If Not objColumn.m_blnHidden Then
                        intLastVisible = i
                        intWidths += Math.Max(objColumn.m_intWidth, 2)
                    End If
                Next
                For i As Integer = 0 To m_lstColumns.Count - 1
                    ' Mono's scroll bar counts hidden columns' widths: a hidden column keeps the least width in the view.
                    Dim intWidth As Integer = If(m_lstColumns(i).m_blnHidden, 2, Math.Max(m_lstColumns(i).m_intWidth, 2))
                    If grd.Columns(i).MinimumWidth > intWidth Then grd.Columns(i).MinimumWidth = intWidth
                    If m_blnAutoExtendLastColumn AndAlso i = intLastVisible Then
                        intWidth = Math.Max(intWidth, intWidth + grd.ClientSize.Width - intWidths - SystemInformation.VerticalScrollBarWidth - 4)
                    End If
                    If grd.Columns(i).Width <> intWidth Then grd.Columns(i).Width = intWidth
                Next
                grd.AllowUserToResizeRows = m_objRowHeaders.AllowResize
                Dim intHeaderHeight As Integer = (m_objColumnHeaders.Font.Height + 6) * m_objColumnHeaders.MaxRows
                If grd.ColumnHeadersHeight <> intHeaderHeight Then grd.ColumnHeadersHeight = intHeaderHeight
                If m_lstColumns.Count > 0 AndAlso grd.RowCount <> m_lstRows.Count Then grd.RowCount = m_lstRows.Count
                If m_lstColumns.Count > 0 Then
                    For i As Integer = 0 To m_lstRows.Count - 1
                        Dim objRow As Row = m_lstRows(i)
                        Dim dgr As DataGridViewRow = grd.Rows(i)
                        If dgr.Height <> objRow.Height Then dgr.Height = objRow.Height
                        If dgr.Visible = objRow.m_blnHidden Then dgr.Visible = Not objRow.m_blnHidden
                    Next
                End If
                ShowActiveCell()
            Finally
                m_blnSyncing = False
            End Try
            m_grdView.Invalidate()
        End Sub

        ''' <summary>Puts the DataGridView's current cell on ActivePosition when that cell can be shown.</summary>
        Private Sub ShowActiveCell()
            If m_blnLayoutDirty OrElse Not m_blnRedraw Then
                m_blnLayoutDirty = True
                Return
            End If
            Dim blnWasSyncing As Boolean = m_blnSyncing
            m_blnSyncing = True
            Try
                Dim grd As SheetGrid = m_grdView
                If m_objActive.Row < grd.RowCount AndAlso m_objActive.Column < grd.ColumnCount _
                   AndAlso grd.Columns(m_objActive.Column).Visible AndAlso grd.Rows(m_objActive.Row).Visible Then
                    Dim dgcCurrent As DataGridViewCell = grd.CurrentCell
                    If dgcCurrent Is Nothing OrElse dgcCurrent.ColumnIndex <> m_objActive.Column OrElse dgcCurrent.RowIndex <> m_objActive.Row Then
                        grd.CurrentCell = grd.Rows(m_objActive.Row).Cells(m_objActive.Column)
                        ScrollToActive()
                    End If
                ElseIf grd.CurrentCell IsNot Nothing Then
                    ' A hidden active cell can't be shown: the cell the view shows as current is the active one.
                    m_objActive = New Position(grd.CurrentCell.ColumnIndex, grd.CurrentCell.RowIndex)
                End If
            Catch ex As InvalidOperationException
                ' The DataGridView refuses to move while it is moving (re-entered from its own event); the sheet keeps ActivePosition.
            Finally
                m_blnSyncing = blnWasSyncing
            End Try
            If m_blnRedraw Then m_grdView.Invalidate()
        End Sub

        ''' <summary>Scrolls the view as little as shows the active cell (its whole merge) whole.</summary>
        Private Sub ScrollToActive()
            Dim objRange As Range = If(MergeAt(m_objActive.Column, m_objActive.Row), New Range(m_objActive.Column, m_objActive.Row, m_objActive.Column, m_objActive.Row))
            m_grdView.ShowColumns(objRange.FirstColumn, objRange.LastColumn, True)
        End Sub

        ''' <summary>Width in pixels of the cell, or of its merged block when it heads one.</summary>
        Friend Function MergedWidth(ByVal intCol As Integer, ByVal intRow As Integer) As Integer
            Dim objRange As Range = MergeAt(intCol, intRow)
            If objRange Is Nothing Then Return m_lstColumns(intCol).m_intWidth
            Dim intWidth As Integer = 0
            For i As Integer = objRange.FirstColumn To objRange.LastColumn
                If Not m_lstColumns(i).m_blnHidden Then intWidth += m_lstColumns(i).m_intWidth
            Next
            Return intWidth
        End Function

        Friend Function IsRowSelected(ByVal intRow As Integer) As Boolean
            If intRow < 0 OrElse intRow >= m_grdView.RowCount Then Return False
            If m_grdView.Rows(intRow).Selected Then Return True
            For Each dgc As DataGridViewCell In m_grdView.SelectedCells
                If dgc.RowIndex = intRow Then Return True
            Next
            Return False
        End Function

#End Region

#Region " Events from the view "

        ''' <summary>The DataGridView's current cell moved (mouse or keys): LeaveCell, then EnteredCell.</summary>
        Friend Sub ViewCurrentCellChanged()
            If m_blnSyncing Then Return
            Dim dgc As DataGridViewCell = m_grdView.CurrentCell
            If dgc Is Nothing Then Return
            If dgc.ColumnIndex = m_objActive.Column AndAlso dgc.RowIndex = m_objActive.Row Then Return
            EndEdit(True, False)
            Dim objNew As New Position(dgc.ColumnIndex, dgc.RowIndex)
            RaiseEvent LeaveCell(Me, New LeaveCellEventArgs(objNew))
            m_objActive = objNew
            RaiseEvent EnteredCell(Me, EventArgs.Empty)
            m_grdView.Invalidate()
        End Sub

        ''' <summary>Runs an action of the view that moves its current cell by itself, then puts it back on ActivePosition.</summary>
        Friend Sub WithoutMoves(ByVal subAction As Action)
            Dim blnWasSyncing As Boolean = m_blnSyncing
            m_blnSyncing = True
            Try
                subAction()
            Finally
                m_blnSyncing = blnWasSyncing
            End Try
            If Not blnWasSyncing Then ShowActiveCell()
        End Sub

        Friend Sub ViewCellClick(ByVal intCol As Integer, ByVal intRow As Integer, ByVal blnWasActive As Boolean)
            If intRow = -1 AndAlso intCol >= 0 Then
                EndEdit(True, False)
                m_objColumnHeaders.OnHeaderClick(New ClickEventArgs(intCol, HeaderRowAt(intCol)))
            ElseIf intRow >= 0 AndAlso intCol >= 0 AndAlso blnWasActive AndAlso Not EditState Then
                ' A click on the active cell opens a drop-down list or flips a check box.
                Dim objEditor As CellEditor = Me(intCol, intRow).Editor
                If TypeOf objEditor Is SuperiorComboEditor OrElse TypeOf objEditor Is CheckBoxEditor Then
                    BeginInvoke(New Action(Sub() BeginEdit(Nothing)))
                End If
            End If
        End Sub

        Friend Sub ViewCellDoubleClick(ByVal intCol As Integer, ByVal intRow As Integer)
            EndEdit(True, False)
            If intRow = -1 AndAlso intCol >= 0 Then
                m_objColumnHeaders.OnHeaderDoubleClick(New ClickEventArgs(intCol, HeaderRowAt(intCol)))
            ElseIf intCol = -1 AndAlso intRow >= 0 Then
                m_objRowHeaders.OnHeaderDoubleClick(New ClickEventArgs(-1, intRow))
            ElseIf intCol >= 0 AndAlso intRow >= 0 Then
                RaiseEvent CellDoubleClick(Me, New ClickEventArgs(intCol, intRow))
            End If
        End Sub

        ''' <summary>Header row under the mouse in a column header.</summary>
        Private Function HeaderRowAt(ByVal intCol As Integer) As Integer
            Dim ptMouse As Point = m_grdView.PointToClient(Control.MousePosition)
            Dim intBand As Integer = Math.Max(m_grdView.ColumnHeadersHeight \ m_objColumnHeaders.MaxRows, 1)
            Return Math.Min(Math.Max(ptMouse.Y \ intBand, 0), m_objColumnHeaders.MaxRows - 1)
        End Function

        Friend Sub ViewColumnWidthChanged(ByVal intCol As Integer, ByVal intWidth As Integer)
            If m_blnSyncing OrElse intCol >= m_lstColumns.Count Then Return
            m_lstColumns(intCol).m_intWidth = intWidth
        End Sub

        Friend Sub ViewRowHeightChanged(ByVal intRow As Integer, ByVal intHeight As Integer)
            If m_blnSyncing OrElse intRow >= m_lstRows.Count Then Return
            m_lstRows(intRow).m_intHeight = intHeight
        End Sub

        Friend ReadOnly Property EditListOpen As Boolean
            Get
                Return TypeOf m_ctlEdit Is ComboBox AndAlso CType(m_ctlEdit, ComboBox).DroppedDown
            End Get
        End Property

        ''' <summary>A key pressed in the view or in the edit box: KeyDown first, then the sheet's own handling.</summary>
        Friend Function ViewKey(ByVal keyData As Keys, ByVal blnFromEditor As Boolean) As Boolean
            Dim e As New KeyEventArgs(keyData)
            OnKeyDown(e)
            If e.Handled Then Return True
            Dim keyCode As Keys = keyData And Keys.KeyCode
            ' An open drop-down list takes Enter to choose its item; the next Enter ends the edit.
            If keyCode = Keys.Enter AndAlso EditListOpen Then Return False
            Dim intActions() As Integer = m_objShortCuts(keyData)
            If intActions IsNot Nothing Then
                For Each intAction As Integer In intActions
                    RunAction(CType(intAction, Act))
                Next
                Return True
            End If
            Select Case keyCode
                Case Keys.Enter
                    If EditState AndAlso blnFromEditor AndAlso IsMultiLineEdit() AndAlso (keyData And Keys.Alt) = Keys.Alt Then Return False
                    RunAction(Act.NextRow)
                    Return True
                Case Keys.Tab
                    EndEdit(True, True)
                    MoveActive(If((keyData And Keys.Shift) = Keys.Shift, -1, 1), 0, True)
                    Return True
                Case Keys.Escape
                    EndEdit(False, True)
                    Return True
                Case Keys.F2
                    If Not EditState Then BeginEdit(Nothing)
                    Return True
                Case Keys.Left, Keys.Right
                    ' Mono's grid steps onto hidden columns: the sheet moves itself.
                    If Not blnFromEditor AndAlso keyData = keyCode Then
                        MoveActive(If(keyCode = Keys.Left, -1, 1), 0, False)
                        Return True
                    End If
                Case Keys.Up, Keys.Down
                    If blnFromEditor AndAlso EditState AndAlso Not IsMultiLineEdit() AndAlso Not TypeOf m_ctlEdit Is ComboBox Then
                        EndEdit(True, True)
                        MoveActive(0, If(keyCode = Keys.Up, -1, 1), False)
                        Return True
                    End If
                Case Keys.Delete
                    If Not blnFromEditor Then
                        ClearSelection()
                        Return True
                    End If
                Case Keys.C, Keys.Insert
                    If Not blnFromEditor AndAlso AllowClipboard AndAlso (keyData And Keys.Control) = Keys.Control Then
                        CopyToClipboard()
                        Return True
                    End If
                Case Keys.V
                    If Not blnFromEditor AndAlso AllowClipboard AndAlso (keyData And Keys.Control) = Keys.Control Then
                        PasteFromClipboard()
                        Return True
                    End If
            End Select
            Return False
        End Function

        ''' <summary>A character typed on the view starts an edit with it.</summary>
        Friend Sub ViewKeyPress(ByVal e As KeyPressEventArgs)
            If Char.IsControl(e.KeyChar) OrElse EditState Then Return
            If BeginEdit(e.KeyChar.ToString) Then e.Handled = True
        End Sub

        Private Sub RunAction(ByVal action As Act)
            Select Case action
                Case Act.StartEdit
                    If EditState Then
                        EndEdit(True, True)
                    Else
                        BeginEdit(Nothing)
                    End If
                Case Act.NextRow
                    EndEdit(True, True)
                    MoveActive(0, 1, False)
                Case Act.NextCell
                    EndEdit(True, True)
                    MoveActive(1, 0, True)
            End Select
        End Sub

        ''' <summary>
        ''' Moves the active cell by a step, over hidden columns and rows, the covered part of a
        ''' merge (and disabled cells when SelectableArea is AllLocked); with blnWrap a step past the
        ''' last column goes on to the next row. The move goes through the view, so
        ''' LeaveCell/EnteredCell are raised.
        ''' </summary>
        Private Sub MoveActive(ByVal intDCol As Integer, ByVal intDRow As Integer, ByVal blnWrap As Boolean)
            If m_lstRows.Count = 0 OrElse m_lstColumns.Count = 0 Then Return
            Dim intCol As Integer = m_objActive.Column
            Dim intRow As Integer = m_objActive.Row
            For intGuard As Integer = 1 To m_lstRows.Count * m_lstColumns.Count
                intCol += intDCol
                intRow += intDRow
                If blnWrap Then
                    If intCol >= m_lstColumns.Count Then
                        intCol = 0
                        intRow += 1
                    ElseIf intCol < 0 Then
                        intCol = m_lstColumns.Count - 1
                        intRow -= 1
                    End If
                End If
                If intRow < 0 OrElse intRow >= m_lstRows.Count OrElse intCol < 0 OrElse intCol >= m_lstColumns.Count Then Return
                If m_lstColumns(intCol).m_blnHidden OrElse m_lstRows(intRow).m_blnHidden Then Continue For
                Dim objMerge As Range = MergeAt(intCol, intRow)
                If objMerge IsNot Nothing AndAlso (objMerge.FirstColumn <> intCol OrElse objMerge.FirstRow <> intRow) Then Continue For
                If SelectableArea = SelectableArea.AllLocked AndAlso Not m_lstRows(intRow).Cells(intCol).m_blnEnabled Then Continue For
                If m_blnLayoutDirty Then SyncView()
                Try
                    m_grdView.CurrentCell = m_grdView.Rows(intRow).Cells(intCol)
                Catch ex As InvalidOperationException
                    Return
                End Try
                ViewCurrentCellChanged()
                ScrollToActive()
                Return
            Next
        End Sub

        Private Sub ClearSelection()
            If Not CanEditSheet() Then Return
            Dim lstCells As New List(Of Position)
            For Each dgc As DataGridViewCell In m_grdView.SelectedCells
                lstCells.Add(New Position(dgc.ColumnIndex, dgc.RowIndex))
            Next
            If lstCells.Count = 0 Then lstCells.Add(m_objActive)
            For Each objPos As Position In lstCells
                If CanEditCell(objPos) Then StoreUserText(objPos, "")
            Next
        End Sub

        Private Sub CopyToClipboard()
            Dim lstCells As New List(Of DataGridViewCell)(m_grdView.SelectedCells.Cast(Of DataGridViewCell))
            If lstCells.Count = 0 Then Return
            Dim intR1 As Integer = lstCells.Min(Function(c) c.RowIndex)
            Dim intR2 As Integer = lstCells.Max(Function(c) c.RowIndex)
            Dim intC1 As Integer = lstCells.Min(Function(c) c.ColumnIndex)
            Dim intC2 As Integer = lstCells.Max(Function(c) c.ColumnIndex)
            Dim sbText As New System.Text.StringBuilder
            For intRow As Integer = intR1 To intR2
                If intRow > intR1 Then sbText.Append(vbCrLf)
                Dim lstTexts As New List(Of String)
                For intCol As Integer = intC1 To intC2
                    If Not m_lstColumns(intCol).m_blnHidden Then lstTexts.Add(Me(intCol, intRow).Text.Replace(vbCrLf, " ").Replace(vbTab, " "))
                Next
                sbText.Append(String.Join(vbTab, lstTexts))
            Next
            Try
                Clipboard.SetText(sbText.ToString)
            Catch ex As Exception
                ' No clipboard available (no desktop session): nothing to copy to.
            End Try
        End Sub

        Private Sub PasteFromClipboard()
            If Not CanEditSheet() Then Return
            Dim strText As String = ""
            Try
                strText = Clipboard.GetText
            Catch ex As Exception
                Return
            End Try
            If String.IsNullOrEmpty(strText) Then Return
            Dim strLines() As String = strText.Replace(vbCrLf, vbLf).TrimEnd(ChrW(10)).Split(ChrW(10))
            For intLine As Integer = 0 To strLines.Length - 1
                Dim intRow As Integer = m_objActive.Row + intLine
                If intRow >= m_lstRows.Count Then Exit For
                Dim intCol As Integer = m_objActive.Column
                For Each strPart As String In strLines(intLine).Split(ChrW(9))
                    While intCol < m_lstColumns.Count AndAlso m_lstColumns(intCol).m_blnHidden
                        intCol += 1
                    End While
                    If intCol >= m_lstColumns.Count Then Exit For
                    Dim objPos As New Position(intCol, intRow)
                    If CanEditCell(objPos) Then StoreUserText(objPos, CharClass.Filter(strPart, If(Me(intCol, intRow).Editor, New TextEditor)))
                    intCol += 1
                Next
            Next
        End Sub

#End Region

#Region " Editing "

        Private Function CanEditSheet() As Boolean
            Return Enabled AndAlso ViewMode = ViewMode.Normal AndAlso EditType <> EditType.All
        End Function

        Private Function CanEditCell(ByVal objPos As Position) As Boolean
            If Not CanEditSheet() Then Return False
            If objPos.Row >= m_lstRows.Count OrElse objPos.Column >= m_lstColumns.Count Then Return False
            objPos = MergeFirst(objPos) ' a merge takes typing as its first cell does
            Dim objCell As Cell = m_lstRows(objPos.Row).Cells(objPos.Column)
            If Not objCell.m_blnEnabled OrElse m_lstColumns(objPos.Column).m_blnLocked Then Return False
            Dim objEditor As CellEditor = objCell.Editor
            Return objEditor Is Nothing OrElse objEditor.CanEdit
        End Function

        Private Function IsMultiLineEdit() As Boolean
            Return TypeOf m_ctlEdit Is TextBox AndAlso CType(m_ctlEdit, TextBox).Multiline
        End Function

        ''' <summary>A value entered by the user: stored through the editor, with CellNotify and ValueChanged when it differs.</summary>
        Private Sub StoreUserValue(ByVal objPos As Position, ByVal objValue As Object, ByVal strFreeText As String)
            Dim objCell As Cell = Me(objPos.Column, objPos.Row)
            Dim strOldText As String = objCell.Text
            Dim objOld As Object = objCell.m_objValue
            objCell.SetValueQuiet(objValue)
            If strFreeText IsNot Nothing AndAlso objCell.m_objValue Is Nothing Then objCell.m_strFreeText = strFreeText
            CellChanged()
            If objCell.Text <> strOldText OrElse Not Object.Equals(objOld, objCell.m_objValue) Then
                RaiseEvent CellNotify(Me, New CellNotifyEventArgs(CellNotifyEvents.ValueChanged, objPos))
                RaiseEvent ValueChanged(Me, New ValueChangedEventArgs(objPos))
            End If
        End Sub

        Private Sub StoreUserText(ByVal objPos As Position, ByVal strText As String)
            Dim objEditor As CellEditor = Me(objPos.Column, objPos.Row).Editor
            If objEditor Is Nothing Then
                StoreUserValue(objPos, strText, Nothing)
            ElseIf TypeOf objEditor Is SuperiorComboEditor Then
                Dim objIndex As Object = objEditor.Parse(strText)
                StoreUserValue(objPos, objIndex, If(objIndex Is Nothing AndAlso strText <> "" AndAlso CType(objEditor, SuperiorComboEditor).Editable, strText, Nothing))
            Else
                StoreUserValue(objPos, objEditor.Parse(strText), Nothing)
            End If
        End Sub

        ''' <summary>Starts editing the active cell: a box over the cell, holding strFirst when a key started it.</summary>
        Friend Function BeginEdit(ByVal strFirst As String) As Boolean
            If EditState Then Return True
            If Not CanEditCell(m_objActive) Then Return False
            If m_blnLayoutDirty Then SyncView()
            Dim objPos As Position = MergeFirst(m_objActive)
            Dim objCell As Cell = Me(objPos.Column, objPos.Row)
            Dim objEditor As CellEditor = objCell.Editor
            If TypeOf objEditor Is CheckBoxEditor Then
                StoreUserValue(objPos, Not CheckBoxEditor.ToBool(objCell.Value), Nothing)
                Return True
            End If
            Dim rcCell As Rectangle = CellBounds(objPos.Column, objPos.Row)
            If rcCell.Width <= 0 OrElse rcCell.Height <= 0 Then Return False
            Dim ctlEdit As Control
            If TypeOf objEditor Is SuperiorComboEditor Then
                Dim objCombo As SuperiorComboEditor = CType(objEditor, SuperiorComboEditor)
                Dim cbo As New ComboBox
                cbo.DropDownStyle = If(objCombo.Editable, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
                cbo.IntegralHeight = False
                For Each objItem As ComboItem In objCombo.Items
                    cbo.Items.Add(objItem.Content)
                Next
                Dim objIndex As Object = objCombo.Normalize(objCell.m_objValue) ' a stored value that is no index (a text left by another editor) chooses nothing
                If objIndex IsNot Nothing AndAlso CInt(objIndex) < cbo.Items.Count Then cbo.SelectedIndex = CInt(objIndex)
                If objCombo.Editable AndAlso cbo.SelectedIndex < 0 Then cbo.Text = objCell.Text
                If strFirst IsNot Nothing Then
                    If objCombo.Editable Then
                        cbo.Text = strFirst
                    Else
                        For i As Integer = 0 To objCombo.Items.Count - 1
                            If objCombo.Items(i).Content.StartsWith(strFirst, StringComparison.OrdinalIgnoreCase) Then
                                cbo.SelectedIndex = i
                                Exit For
                            End If
                        Next
                    End If
                End If
                AddHandler cbo.SelectedIndexChanged, AddressOf EditTextChanged
                AddHandler cbo.TextChanged, AddressOf EditTextChanged
                ctlEdit = cbo
            Else
                Dim txt As New TextBox
                txt.BorderStyle = BorderStyle.None
                Dim objText As TextEditor = TryCast(objEditor, TextEditor)
                If objText IsNot Nothing Then
                    txt.Multiline = objText.MultiLine
                    txt.WordWrap = objText.WordWrap
                    If txt.Multiline Then txt.AcceptsReturn = True
                End If
                If objEditor Is Nothing Then
                    txt.Text = objCell.Text
                Else
                    txt.Text = objEditor.EditText(objCell.Value)
                    If objCell.m_strFreeText IsNot Nothing Then txt.Text = objCell.m_strFreeText
                End If
                If strFirst IsNot Nothing Then
                    txt.Text = If(objEditor Is Nothing, strFirst, CharClass.Filter(strFirst, objEditor))
                    txt.SelectionStart = txt.Text.Length
                ElseIf HighlightEditText OrElse (TypeOf objEditor Is MaskEditor AndAlso CType(objEditor, MaskEditor).HighlightText <> Editors.HighlightText.None) Then
                    txt.SelectAll()
                Else
                    txt.SelectionStart = txt.Text.Length
                End If
                AddHandler txt.KeyPress, AddressOf EditKeyPress
                AddHandler txt.TextChanged, AddressOf EditTextChanged
                ctlEdit = txt
            End If
            ctlEdit.Font = objCell.m_objRow.Font
            ctlEdit.BackColor = objCell.BackColor
            ctlEdit.ForeColor = objCell.ForeColor
            ctlEdit.ImeMode = objCell.ImeMode
            If TypeOf ctlEdit Is ComboBox Then
                ctlEdit.Bounds = New Rectangle(rcCell.X, rcCell.Y, rcCell.Width, Math.Max(rcCell.Height, ctlEdit.PreferredSize.Height))
            Else
                ctlEdit.Bounds = Rectangle.Inflate(rcCell, -2, -2)
            End If
            m_ctlEdit = ctlEdit
            m_objEditPos = objPos
            AddHandler ctlEdit.KeyDown, AddressOf EditKeyDown
            m_grdView.Controls.Add(ctlEdit)
            ctlEdit.Focus()
            ' Mono selects a drop-down box's whole text when it takes the focus: the caret goes after the typed key.
            If strFirst IsNot Nothing AndAlso TypeOf ctlEdit Is ComboBox AndAlso CType(ctlEdit, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then CType(ctlEdit, ComboBox).Select(ctlEdit.Text.Length, 0)
            AddHandler ctlEdit.Leave, AddressOf EditLeave
            If TypeOf ctlEdit Is ComboBox AndAlso strFirst Is Nothing AndAlso m_ctlEdit Is ctlEdit Then CType(ctlEdit, ComboBox).DroppedDown = True
            Return True
        End Function

        ''' <summary>Ends the edit: with blnCommit the box's text becomes the cell's value; LeaveEdit follows.</summary>
        Friend Sub EndEdit(ByVal blnCommit As Boolean, ByVal blnRefocus As Boolean)
            Dim ctlEdit As Control = m_ctlEdit
            If ctlEdit Is Nothing Then Return
            m_ctlEdit = Nothing
            Dim objPos As Position = m_objEditPos
            RemoveHandler ctlEdit.Leave, AddressOf EditLeave
            If blnCommit AndAlso objPos.Row < m_lstRows.Count AndAlso objPos.Column < m_lstColumns.Count Then
                Dim objEditor As CellEditor = Me(objPos.Column, objPos.Row).Editor
                If TypeOf ctlEdit Is ComboBox Then
                    Dim cbo As ComboBox = CType(ctlEdit, ComboBox)
                    Dim objCombo As SuperiorComboEditor = TryCast(objEditor, SuperiorComboEditor)
                    If objCombo IsNot Nothing AndAlso objCombo.Editable Then
                        StoreUserText(objPos, cbo.Text)
                    Else
                        StoreUserValue(objPos, If(cbo.SelectedIndex < 0, Nothing, CObj(cbo.SelectedIndex)), Nothing)
                    End If
                ElseIf objEditor Is Nothing Then
                    StoreUserText(objPos, ctlEdit.Text)
                Else
                    StoreUserText(objPos, CharClass.Filter(ctlEdit.Text, objEditor))
                End If
            End If
            Dim blnHadFocus As Boolean = ctlEdit.ContainsFocus
            m_grdView.Controls.Remove(ctlEdit)
            ctlEdit.Dispose()
            If blnRefocus OrElse blnHadFocus Then m_grdView.Focus()
            m_grdView.Invalidate()
            RaiseEvent LeaveEdit(Me, New LeaveEditEventArgs(objPos))
        End Sub

        Private Sub EditLeave(ByVal sender As Object, ByVal e As EventArgs)
            If sender Is m_ctlEdit Then EndEdit(True, False)
        End Sub

        Private Sub EditKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter, Keys.Tab, Keys.Escape, Keys.F2
                    ' These arrive through the view's command-key handling.
                Case Else
                    If ViewKey(e.KeyData, True) Then
                        e.Handled = True
                        e.SuppressKeyPress = True
                    End If
            End Select
        End Sub

        ''' <summary>Takes a typed character only when the cell's editor takes it and the text stays within its length.</summary>
        Private Sub EditKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If Char.IsControl(e.KeyChar) OrElse m_objEditPos Is Nothing Then Return
            Dim objEditor As CellEditor = Me(m_objEditPos.Column, m_objEditPos.Row).Editor
            If objEditor Is Nothing Then Return
            Dim chAdjusted As Char = objEditor.Adjust(e.KeyChar)
            If Not objEditor.Accepts(chAdjusted) Then
                e.Handled = True
                Return
            End If
            e.KeyChar = chAdjusted
            Dim txt As TextBox = CType(sender, TextBox)
            Dim strNew As String = txt.Text.Remove(txt.SelectionStart, txt.SelectionLength).Insert(txt.SelectionStart, chAdjusted)
            If objEditor.Fit(strNew) <> strNew Then e.Handled = True
        End Sub

        Private Sub EditTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If sender IsNot m_ctlEdit Then Return
            If TypeOf sender Is TextBox Then
                Dim objEditor As CellEditor = Me(m_objEditPos.Column, m_objEditPos.Row).Editor
                Dim txt As TextBox = CType(sender, TextBox)
                If objEditor IsNot Nothing Then
                    Dim strFit As String = CharClass.Filter(txt.Text, objEditor)
                    If strFit <> txt.Text Then
                        txt.Text = strFit
                        txt.SelectionStart = strFit.Length
                        Return
                    End If
                End If
            End If
            RaiseEvent CellNotify(Me, New CellNotifyEventArgs(CellNotifyEvents.Change, m_objEditPos))
        End Sub

        ''' <summary>Rectangle of a cell (of its whole merged block) in the view, as far as it is shown.</summary>
        Private Function CellBounds(ByVal intCol As Integer, ByVal intRow As Integer) As Rectangle
            Dim objRange As Range = If(MergeAt(intCol, intRow), New Range(intCol, intRow, intCol, intRow))
            Dim rcResult As Rectangle = Rectangle.Empty
            For r As Integer = objRange.FirstRow To objRange.LastRow
                For c As Integer = objRange.FirstColumn To objRange.LastColumn
                    Dim rc As Rectangle = m_grdView.GetCellDisplayRectangle(c, r, False)
                    If rc.Width > 0 AndAlso rc.Height > 0 Then rcResult = If(rcResult.IsEmpty, rc, Rectangle.Union(rcResult, rc))
                Next
            Next
            Return rcResult
        End Function

#End Region

#Region " Painting "

        ''' <summary>Paints one cell of the view: body cells with their colours, merges and borders; the header bands.</summary>
        Friend Sub PaintCell(ByVal e As DataGridViewCellPaintingEventArgs)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If e.RowIndex < m_lstRows.Count AndAlso e.ColumnIndex < m_lstColumns.Count Then PaintBodyCell(e)
            ElseIf e.RowIndex = -1 AndAlso e.ColumnIndex >= 0 Then
                If e.ColumnIndex < m_lstColumns.Count Then PaintColumnHeader(e)
            ElseIf e.ColumnIndex = -1 AndAlso e.RowIndex >= 0 Then
                PaintRowHeader(e)
            Else
                Return
            End If
            e.Handled = True
        End Sub

        Private Sub PaintBodyCell(ByVal e As DataGridViewCellPaintingEventArgs)
            Dim g As Graphics = e.Graphics
            Dim rcCell As Rectangle = e.CellBounds
            Dim objRange As Range = MergeAt(e.ColumnIndex, e.RowIndex)
            Dim intAnchorCol As Integer = e.ColumnIndex
            Dim intAnchorRow As Integer = e.RowIndex
            Dim rcText As Rectangle = rcCell
            If objRange IsNot Nothing Then
                intAnchorCol = objRange.FirstColumn
                intAnchorRow = objRange.FirstRow
                rcText = MergedRect(objRange, e.ColumnIndex, e.RowIndex, rcCell)
            End If
            Dim objCell As Cell = m_lstRows(intAnchorRow).Cells(intAnchorCol)
            Dim blnSelected As Boolean = (e.State And DataGridViewElementStates.Selected) <> 0 _
                                         AndAlso (KeepHighlighted OrElse m_grdView.ContainsFocus)
            Dim clrBack, clrFore As Color
            If blnSelected AndAlso (SelectionType = SelectionType.Row OrElse Not (intAnchorCol = m_objActive.Column AndAlso intAnchorRow = m_objActive.Row)) Then
                clrBack = SystemColors.Highlight
                clrFore = SystemColors.HighlightText
            ElseIf objCell.m_blnEnabled Then
                clrBack = objCell.BackColor
                clrFore = objCell.ForeColor
            Else
                clrBack = objCell.DisabledBackColor
                clrFore = objCell.DisabledForeColor
            End If
            Dim rgnOld As Region = g.Clip
            g.SetClip(rcCell, Drawing2D.CombineMode.Intersect)
            Using br As New SolidBrush(clrBack)
                g.FillRectangle(br, rcCell)
            End Using
            Dim strText As String = objCell.Text
            Dim objEditor As CellEditor = objCell.Editor
            If TypeOf objEditor Is CheckBoxEditor Then strText = If(CheckBoxEditor.ToBool(objCell.Value), "☑", "☐")
            If TypeOf objEditor Is LabelEditor Then strText = CType(objEditor, LabelEditor).Shown(strText)
            If strText <> "" Then
                Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis
                Dim blnWrap As Boolean = strText.Contains(vbLf) OrElse (TypeOf objEditor Is TextEditor AndAlso CType(objEditor, TextEditor).MultiLine)
                If blnWrap Then flags = flags Or TextFormatFlags.WordBreak Else flags = flags Or TextFormatFlags.SingleLine
                Select Case objCell.m_objRow.m_enmAlignHorizontal
                    Case AlignHorizontal.Center : flags = flags Or TextFormatFlags.HorizontalCenter
                    Case AlignHorizontal.Right : flags = flags Or TextFormatFlags.Right
                    Case AlignHorizontal.Left
                    Case Else
                        If TypeOf objEditor Is NumberEditor Then flags = flags Or TextFormatFlags.Right
                End Select
                Select Case objCell.m_enmAlignVertical
                    Case AlignVertical.Top : flags = flags Or TextFormatFlags.Top
                    Case AlignVertical.Bottom : flags = flags Or TextFormatFlags.Bottom
                    Case Else : flags = flags Or If(blnWrap, TextFormatFlags.Top, TextFormatFlags.VerticalCenter)
                End Select
                TextRenderer.DrawText(g, strText, objCell.m_objRow.Font, Rectangle.Inflate(rcText, -2, -2), clrFore, flags)
            End If
            ' Grid lines at the edges of the cell (of the merged block), then the cell's own borders.
            Using pen As New Pen(m_grdView.GridColor)
                If objRange Is Nothing OrElse e.ColumnIndex = objRange.LastColumn Then g.DrawLine(pen, rcCell.Right - 1, rcCell.Top, rcCell.Right - 1, rcCell.Bottom - 1)
                If objRange Is Nothing OrElse e.RowIndex = objRange.LastRow Then g.DrawLine(pen, rcCell.Left, rcCell.Bottom - 1, rcCell.Right - 1, rcCell.Bottom - 1)
            End Using
            Dim objOwn As Cell = m_lstRows(e.RowIndex).Cells(e.ColumnIndex)
            DrawBorder(g, objOwn.BorderLeft, rcCell.Left, rcCell.Top, rcCell.Left, rcCell.Bottom - 1)
            DrawBorder(g, objOwn.BorderTop, rcCell.Left, rcCell.Top, rcCell.Right - 1, rcCell.Top)
            DrawBorder(g, objOwn.BorderRight, rcCell.Right - 1, rcCell.Top, rcCell.Right - 1, rcCell.Bottom - 1)
            DrawBorder(g, objOwn.BorderBottom, rcCell.Left, rcCell.Bottom - 1, rcCell.Right - 1, rcCell.Bottom - 1)
            If intAnchorCol = m_objActive.Column AndAlso intAnchorRow = m_objActive.Row AndAlso m_enmSelectionType <> SelectionType.Row Then
                Using pen As New Pen(SystemColors.WindowText, 2)
                    g.DrawRectangle(pen, Rectangle.Inflate(rcText, -1, -1))
                End Using
            End If
            g.Clip = rgnOld
            rgnOld.Dispose() ' here, not on the finalizer thread
        End Sub

        Private Shared Sub DrawBorder(ByVal g As Graphics, ByVal objLine As BorderLine, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
            If objLine Is Nothing Then Return
            Using pen As New Pen(objLine.Color, If(objLine.Style = BorderLineStyle.Medium, 2, If(objLine.Style = BorderLineStyle.Thick, 3, 1)))
                Select Case objLine.Style
                    Case BorderLineStyle.Dot : pen.DashStyle = Drawing2D.DashStyle.Dot
                    Case BorderLineStyle.Hair : pen.DashStyle = Drawing2D.DashStyle.Dash
                End Select
                g.DrawLine(pen, x1, y1, x2, y2)
            End Using
        End Sub

        ''' <summary>Rectangle of a merged block, placed relative to the part (intCol, intRow) drawn at rcPart.</summary>
        Private Function MergedRect(ByVal objRange As Range, ByVal intCol As Integer, ByVal intRow As Integer, ByVal rcPart As Rectangle) As Rectangle
            Dim intLeft As Integer = rcPart.Left
            Dim intWidth As Integer = 0
            For c As Integer = objRange.FirstColumn To objRange.LastColumn
                If c >= m_grdView.ColumnCount OrElse Not m_grdView.Columns(c).Visible Then Continue For
                If c < intCol Then intLeft -= m_grdView.Columns(c).Width
                intWidth += m_grdView.Columns(c).Width
            Next
            Dim intTop As Integer = rcPart.Top
            Dim intHeight As Integer = 0
            If intRow >= 0 Then
                For r As Integer = objRange.FirstRow To objRange.LastRow
                    If r >= m_grdView.RowCount OrElse Not m_grdView.Rows(r).Visible Then Continue For
                    If r < intRow Then intTop -= m_grdView.Rows(r).Height
                    intHeight += m_grdView.Rows(r).Height
                Next
            Else
                intHeight = rcPart.Height
            End If
            Return New Rectangle(intLeft, intTop, intWidth, intHeight)
        End Function

        Private Sub PaintColumnHeader(ByVal e As DataGridViewCellPaintingEventArgs)
            Dim g As Graphics = e.Graphics
            Dim rcCell As Rectangle = e.CellBounds
            Dim intBands As Integer = m_objColumnHeaders.MaxRows
            Dim intBand As Integer = Math.Max(rcCell.Height \ intBands, 1)
            Dim rgnOld As Region = g.Clip
            g.SetClip(rcCell, Drawing2D.CombineMode.Intersect)
            g.FillRectangle(SystemBrushes.Control, rcCell)
            Dim objFont As Font = m_objColumnHeaders.Font
            For r As Integer = 0 To intBands - 1
                Dim rcBand As New Rectangle(rcCell.Left, rcCell.Top + r * intBand, rcCell.Width, If(r = intBands - 1, rcCell.Height - r * intBand, intBand))
                Dim objRange As Range = m_objColumnHeaders.MergeAt(e.ColumnIndex, r)
                Dim intAnchorCol As Integer = e.ColumnIndex
                Dim intAnchorRow As Integer = r
                Dim rcText As Rectangle = rcBand
                If objRange IsNot Nothing Then
                    intAnchorCol = objRange.FirstColumn
                    intAnchorRow = objRange.FirstRow
                    Dim rcBlock As Rectangle = MergedRect(objRange, e.ColumnIndex, -1, rcBand)
                    rcText = New Rectangle(rcBlock.Left, rcCell.Top + objRange.FirstRow * intBand, rcBlock.Width, (objRange.LastRow - objRange.FirstRow + 1) * intBand)
                End If
                Dim strText As String = Convert.ToString(m_lstColumns(intAnchorCol).HeaderValues(intAnchorRow))
                TextRenderer.DrawText(g, strText, objFont, rcText, SystemColors.ControlText, _
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.WordBreak)
                If objRange Is Nothing OrElse e.ColumnIndex = objRange.LastColumn Then
                    g.DrawLine(SystemPens.ControlDark, rcBand.Right - 1, rcBand.Top, rcBand.Right - 1, rcBand.Bottom - 1)
                End If
                If objRange Is Nothing OrElse r = objRange.LastRow Then
                    g.DrawLine(SystemPens.ControlDark, rcBand.Left, rcBand.Bottom - 1, rcBand.Right - 1, rcBand.Bottom - 1)
                End If
            Next
            g.Clip = rgnOld
            rgnOld.Dispose() ' here, not on the finalizer thread
        End Sub

        Private Sub PaintRowHeader(ByVal e As DataGridViewCellPaintingEventArgs)
            Dim g As Graphics = e.Graphics
            Dim rcCell As Rectangle = e.CellBounds
            Dim blnActive As Boolean = m_objRowHeaders.HighLight AndAlso e.RowIndex = m_objActive.Row
            g.FillRectangle(If(blnActive, SystemBrushes.Highlight, SystemBrushes.Control), rcCell)
            TextRenderer.DrawText(g, (e.RowIndex + 1).ToString, m_objRowHeaders.Font, rcCell, _
                                  If(blnActive, SystemColors.HighlightText, SystemColors.ControlText), _
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
            g.DrawLine(SystemPens.ControlDark, rcCell.Right - 1, rcCell.Top, rcCell.Right - 1, rcCell.Bottom - 1)
            g.DrawLine(SystemPens.ControlDark, rcCell.Left, rcCell.Bottom - 1, rcCell.Right - 1, rcCell.Bottom - 1)
        End Sub

#End Region

    End Class

    ''' <summary>The DataGridView inside a Sheet: shows the sheet's cells and passes mouse and keys to it.</summary>
    Friend Class SheetGrid
        Inherits DataGridView
        ' Mono's grid shows whole columns from this index on; its own scrolling counts hidden columns
        ' and leaves a wide cell, or the last column at the scroll bar's end, cut. The sheet sets it.
        Private Shared ReadOnly s_fldFirstColumn As FieldInfo = GetType(DataGridView).GetField("first_col_index", BindingFlags.Instance Or BindingFlags.NonPublic)
        Private ReadOnly m_objSheet As Sheet
        Private m_blnClickOnActive As Boolean

        Public Sub New(ByVal objSheet As Sheet)
            m_objSheet = objSheet
            VirtualMode = True
            Me.ReadOnly = True
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToOrderColumns = False
            EditMode = DataGridViewEditMode.EditProgrammatically
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            BackgroundColor = SystemColors.AppWorkspace
            GridColor = Color.Silver
            StandardTab = False
            AddHandler HorizontalScrollBar.Scroll, AddressOf HorizontalScrolled
        End Sub

        ''' <summary>After Mono's own handling: the scroll bar at its right end shows the last column whole.</summary>
        Private Sub HorizontalScrolled(ByVal sender As Object, ByVal e As ScrollEventArgs)
            If e.NewValue < HorizontalScrollBar.Maximum - HorizontalScrollBar.LargeChange + 1 Then Return
            For i As Integer = ColumnCount - 1 To 0 Step -1
                If Columns(i).Visible Then
                    ShowColumns(i, i, False)
                    Return
                End If
            Next
        End Sub

        ''' <summary>
        ''' Scrolls as little as shows columns intFirst to intLast whole (from intFirst on when they
        ''' are wider than the view); with blnThumb the scroll bar's thumb follows.
        ''' </summary>
        Friend Sub ShowColumns(ByVal intFirst As Integer, ByVal intLast As Integer, ByVal blnThumb As Boolean)
            ' Without a scroll bar every column is shown: nothing to scroll.
            If s_fldFirstColumn Is Nothing OrElse Not HorizontalScrollBar.Visible Then Return
            Dim intShown As Integer = Math.Min(CInt(s_fldFirstColumn.GetValue(Me)), intFirst)
            ' The room for columns: the view less its row headers, vertical scroll bar and two borders.
            Dim intRoom As Integer = ClientSize.Width - If(RowHeadersVisible, RowHeadersWidth, 0) - If(VerticalScrollBar.Visible, VerticalScrollBar.Width, 0) - 2
            Do While intShown < intFirst AndAlso Enumerable.Range(intShown, intLast - intShown + 1).Where(Function(i) Columns(i).Visible).Sum(Function(i) Columns(i).Width) > intRoom
                intShown += 1
            Loop
            s_fldFirstColumn.SetValue(Me, intShown)
            If blnThumb Then
                ' Mono reads the thumb as the widths of all the columns left of the first one shown.
                Dim intValue As Integer = Enumerable.Range(0, intShown).Sum(Function(i) Columns(i).Width)
                HorizontalScrollBar.Value = Math.Max(HorizontalScrollBar.Minimum, Math.Min(intValue, HorizontalScrollBar.Maximum - HorizontalScrollBar.LargeChange + 1))
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnCellValueNeeded(ByVal e As DataGridViewCellValueEventArgs)
            MyBase.OnCellValueNeeded(e)
            If e.RowIndex < m_objSheet.m_lstRows.Count AndAlso e.ColumnIndex < m_objSheet.m_lstColumns.Count Then
                e.Value = m_objSheet.m_lstRows(e.RowIndex).Cells(e.ColumnIndex).Text
            End If
        End Sub

        Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If Not e.Handled Then m_objSheet.PaintCell(e)
        End Sub

        ''' <summary>A new BindingContext makes the DataGridView rebind and jump to the first cell; the sheet keeps its active cell.</summary>
        Protected Overrides Sub OnBindingContextChanged(ByVal e As EventArgs)
            m_objSheet.WithoutMoves(Sub() MyBase.OnBindingContextChanged(e))
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            m_objSheet.ViewCurrentCellChanged()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Dim objHit As HitTestInfo = HitTest(e.X, e.Y)
            m_blnClickOnActive = (objHit.RowIndex >= 0 AndAlso objHit.ColumnIndex >= 0 AndAlso objHit.RowIndex = m_objSheet.ActivePosition.Row _
                                  AndAlso objHit.ColumnIndex = m_objSheet.ActivePosition.Column)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim objHit As HitTestInfo = HitTest(e.X, e.Y)
            If e.Button <> MouseButtons.Left Then Return
            If objHit.Type = DataGridViewHitTestType.ColumnHeader Then
                m_objSheet.ViewCellClick(objHit.ColumnIndex, -1, False)
            ElseIf objHit.Type = DataGridViewHitTestType.Cell Then
                m_objSheet.ViewCellClick(objHit.ColumnIndex, objHit.RowIndex, m_blnClickOnActive)
            End If
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim objHit As HitTestInfo = HitTest(e.X, e.Y)
            If e.Button <> MouseButtons.Left Then Return
            Select Case objHit.Type
                Case DataGridViewHitTestType.ColumnHeader : m_objSheet.ViewCellDoubleClick(objHit.ColumnIndex, -1)
                Case DataGridViewHitTestType.RowHeader : m_objSheet.ViewCellDoubleClick(-1, objHit.RowIndex)
                Case DataGridViewHitTestType.Cell : m_objSheet.ViewCellDoubleClick(objHit.ColumnIndex, objHit.RowIndex)
            End Select
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(ByVal e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            m_objSheet.ViewColumnWidthChanged(e.Column.Index, e.Column.Width)
        End Sub

        Protected Overrides Sub OnRowHeightChanged(ByVal e As DataGridViewRowEventArgs)
            MyBase.OnRowHeightChanged(e)
            m_objSheet.ViewRowHeightChanged(e.Row.Index, e.Row.Height)
        End Sub

        Protected Overrides Sub OnScroll(ByVal e As ScrollEventArgs)
            m_objSheet.EndEdit(True, False)
            MyBase.OnScroll(e)
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            MyBase.OnLeave(e)
            Invalidate()
        End Sub

        ''' <summary>Enter, Tab, Escape and F2, from the view or from the edit box over it, go to the sheet first.</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Enter, Keys.Tab, Keys.Escape, Keys.F2
                    If m_objSheet.ViewKey(keyData, m_objSheet.EditState) Then Return True
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            ' Enter reaches an open drop-down list: Mono's grid would move to the next row first.
            If (keyData And Keys.KeyCode) = Keys.Enter AndAlso m_objSheet.EditListOpen Then Return False
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If m_objSheet.ViewKey(e.KeyData, False) Then
                e.Handled = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            m_objSheet.ViewKeyPress(e)
            If Not e.Handled Then MyBase.OnKeyPress(e)
        End Sub
    End Class

End Namespace
