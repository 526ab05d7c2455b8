' Stand-in for TORVAVIK.Win.Controls.SheetEx: the program's grid, a GrapeCity.Win.ElTabelle
' Sheet with sorting by a click on a column header (AutoSort) and the sort mark shown in that
' header, the removal of sort marks (ClearSortString), the export of the sheet to an Excel
' .xls file through NPOI (SaveXlsFile), and the helper that adds an item to a combo editor.

Imports System.IO
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Global.TORVAVIK.Win.Controls

    Public Class SheetEx
        Inherits GrapeCity.Win.ElTabelle.Sheet
        ''' <summary>The look the designer chose for sort marks; the marks drawn are SortAscString and SortDescString.</summary>
        Public Enum SrotStrings
            DefaultString = 0
            Arrow
            Aero
            Arrows
            CharBeforeChar
            EngLittlePointGlass
            Mixed
            NUM
            String1
            Triangle
            TriangleChar
            Unicode
            UseTriangle
        End Enum

        Private m_strSortAsc As String = ChrW(9650)
        Private m_strSortDesc As String = ChrW(9660)
        Private m_intSortColumn As Integer = -1
        Private m_enmSortOrder As GrapeCity.Win.ElTabelle.SortOrder

        Public Sub New()
            MyBase.New()
            AddHandler ColumnHeaders.HeaderClick, AddressOf HeaderSort
        End Sub

        ''' <summary>Whether a click on a column header sorts the rows by that column (again: the other way).</summary>
        Public Property AutoSort As Boolean

        Public Property SortAscString() As String
            Get
                Return m_strSortAsc
            End Get
            Set(ByVal value As String)
                m_strSortAsc = If(value, "")
            End Set
        End Property

        Public Property SortDescString() As String
            Get
                Return m_strSortDesc
            End Get
            Set(ByVal value As String)
                m_strSortDesc = If(value, "")
            End Set
        End Property

        Public Property SrotString As SrotStrings = SrotStrings.DefaultString
        ''' <summary>Sorts by the clicked column when AutoSort is on, and marks its header with the order.</summary>
        Private Sub HeaderSort(ByVal sender As Object, ByVal e As ClickEventArgs)
            If Not AutoSort OrElse e.Column < 0 OrElse e.Column >= MaxColumns OrElse MaxRows < 2 Then Return
            Dim enmOrder As GrapeCity.Win.ElTabelle.SortOrder = GrapeCity.Win.ElTabelle.SortOrder.Ascending
            If e.Column = m_intSortColumn AndAlso m_enmSortOrder = GrapeCity.Win.ElTabelle.SortOrder.Ascending Then
                enmOrder = GrapeCity.Win.ElTabelle.SortOrder.Descending
            End If
            Dim blnRedraw As Boolean = Redraw
            Redraw = False
            Try
                Sort(New SortItem() {New SortItem(e.Column, False, enmOrder)})
                ClearSortString()
                Dim intRow As Integer = ColumnHeaders.MaxRows - 1
                Dim strMark As String = If(enmOrder = GrapeCity.Win.ElTabelle.SortOrder.Ascending, m_strSortAsc, m_strSortDesc)
                ColumnHeaders(e.Column, intRow).Value = Convert.ToString(ColumnHeaders(e.Column, intRow).Value) & strMark
                m_intSortColumn = e.Column
                m_enmSortOrder = enmOrder
            Finally
                Redraw = blnRedraw
            End Try
        End Sub

        ''' <summary>Removes the sort marks (SortAscString, SortDescString) from every header text.</summary>
        Public Sub ClearSortString()
            For intCol As Integer = 0 To MaxColumns - 1
                For intRow As Integer = 0 To ColumnHeaders.MaxRows - 1
                    Dim strText As String = Convert.ToString(ColumnHeaders(intCol, intRow).Value)
                    Dim strClean As String = strText
                    If m_strSortAsc <> "" Then strClean = strClean.Replace(m_strSortAsc, "")
                    If m_strSortDesc <> "" Then strClean = strClean.Replace(m_strSortDesc, "")
                    If strClean <> strText Then ColumnHeaders(intCol, intRow).Value = strClean.Trim
                Next
            Next
            m_intSortColumn = -1
        End Sub

        ''' <summary>Adds an item (shown text, value, description) to a combo editor.</summary>
        Public Shared Sub SetItem(ByVal editor As SuperiorComboEditor, ByVal text As String, ByVal value As Object, ByVal description As String)
            ' The value is kept as the item's Tag too, so look-ups by TargetMember.Tag find it.
            editor.Items.Add(New ComboItem(text, value, description) With {.Tag = value})
        End Sub

        ''' <summary>
        ''' Writes the sheet to an Excel 97-2003 workbook at path: the header rows when any header
        ''' has text, then every row that is not hidden, with the columns that are not hidden.
        ''' Number cells are written as numbers, the others as their shown text. The worksheet
        ''' takes the sheet's Name.
        ''' </summary>
        Public Sub SaveXlsFile(ByVal path As String)
            Dim lstColumns As New List(Of Integer)
            For intCol As Integer = 0 To MaxColumns - 1
                If Not Columns(intCol).Hidden Then lstColumns.Add(intCol)
            Next
            Dim objBook As New HSSFWorkbook
            Dim strName As String = If(String.IsNullOrEmpty(Name), "Sheet1", Name)
            Dim objSheet As ISheet = objBook.CreateSheet(WorkbookUtil.CreateSafeSheetName(strName))
            Dim objHeaderStyle As ICellStyle = objBook.CreateCellStyle
            Dim objFont As IFont = objBook.CreateFont
            objFont.IsBold = True
            objHeaderStyle.SetFont(objFont)
            objHeaderStyle.Alignment = HorizontalAlignment.Center
            Dim dicNumberStyles As New Dictionary(Of String, ICellStyle)
            Dim intOut As Integer = 0

            Dim blnHeaders As Boolean = lstColumns.Any(Function(c) Enumerable.Range(0, ColumnHeaders.MaxRows).Any(Function(r) Convert.ToString(ColumnHeaders(c, r).Value) <> ""))
            If blnHeaders Then
                For intRow As Integer = 0 To ColumnHeaders.MaxRows - 1
                    Dim objRow As IRow = objSheet.CreateRow(intOut)
                    For i As Integer = 0 To lstColumns.Count - 1
                        Dim objCell As ICell = objRow.CreateCell(i)
                        objCell.SetCellValue(Convert.ToString(ColumnHeaders(lstColumns(i), intRow).Value))
                        objCell.CellStyle = objHeaderStyle
                    Next
                    intOut += 1
                Next
            End If

            For intRow As Integer = 0 To MaxRows - 1
                If Rows(intRow).Hidden Then Continue For
                Dim objRow As IRow = objSheet.CreateRow(intOut)
                For i As Integer = 0 To lstColumns.Count - 1
                    Dim objSource As Cell = Me(lstColumns(i), intRow)
                    Dim objCell As ICell = objRow.CreateCell(i)
                    Dim objNumber As NumberEditor = TryCast(objSource.Editor, NumberEditor)
                    If objNumber IsNot Nothing AndAlso objSource.Value IsNot Nothing AndAlso IsNumeric(objSource.Value) Then
                        objCell.SetCellValue(Convert.ToDouble(objSource.Value))
                        Dim strPattern As String = objNumber.DisplayFormat.Pattern
                        If Not dicNumberStyles.ContainsKey(strPattern) Then
                            Dim objStyle As ICellStyle = objBook.CreateCellStyle
                            objStyle.DataFormat = objBook.CreateDataFormat.GetFormat(strPattern)
                            dicNumberStyles(strPattern) = objStyle
                        End If
                        objCell.CellStyle = dicNumberStyles(strPattern)
                    Else
                        objCell.SetCellValue(objSource.Text)
                    End If
                Next
                intOut += 1
            Next

            For i As Integer = 0 To lstColumns.Count - 1
                objSheet.SetColumnWidth(i, Math.Min(Math.Max(Columns(lstColumns(i)).Width, 8) * 256 \ 7, 255 * 256))
            Next
            Using stmFile As New FileStream(path, FileMode.Create, FileAccess.Write)
                objBook.Write(stmFile)
            End Using
        End Sub
    End Class

End Namespace
