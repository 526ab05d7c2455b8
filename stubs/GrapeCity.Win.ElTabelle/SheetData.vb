' Stand-in for GrapeCity.Win.ElTabelle.SheetData, the sheet layout a form's Designer code
' reads from the form's .resx (Me.eshList.Data = CType(resources.GetObject("eshList.Data"),
' SheetData)). Here the layout is plain text, one setting a line, turned into a SheetData by
' its TypeConverter when the resource is read:
'   Columns=3                 number of columns
'   Rows=0                    number of rows
'   Header=Code|Name|Memo     the texts of one header row (one Header line per header row)
'   Width=80|200|200          column widths in pixels
'   Hidden=2                  indexes of hidden columns
'   Locked=0                  indexes of columns that take no typing
'   RowHeaders=False          whether the row numbers show
'   ViewMode=Display          the sheet's view mode (a list that takes no typing)

Imports System.ComponentModel
Imports System.Globalization

Namespace Global.GrapeCity.Win.ElTabelle

    <TypeConverter(GetType(SheetDataConverter)), Serializable()>
    Public Class SheetData
        Public Property Columns As Integer = -1
        Public Property Rows As Integer = -1
        Public ReadOnly Property Headers As New List(Of String())
        Public Property Widths As Integer() = New Integer() {}
        Public Property HiddenColumns As Integer() = New Integer() {}
        Public Property LockedColumns As Integer() = New Integer() {}
        Public Property RowHeadersVisible As Boolean? = Nothing
        Public Property ViewMode As ViewMode? = Nothing
        ''' <summary>Reads the text form described at the top of this file.</summary>
        Public Shared Function Parse(ByVal text As String) As SheetData
            Dim objData As New SheetData
            For Each strLine As String In If(text, "").Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
                Dim intEq As Integer = strLine.IndexOf("="c)
                If intEq <= 0 Then Continue For
                Dim strKey As String = strLine.Substring(0, intEq).Trim
                Dim strValue As String = strLine.Substring(intEq + 1)
                Select Case strKey.ToLowerInvariant
                    Case "columns" : objData.Columns = Integer.Parse(strValue.Trim, CultureInfo.InvariantCulture)
                    Case "rows" : objData.Rows = Integer.Parse(strValue.Trim, CultureInfo.InvariantCulture)
                    Case "header" : objData.Headers.Add(strValue.Split("|"c))
                    Case "width" : objData.Widths = ToNumbers(strValue)
                    Case "hidden" : objData.HiddenColumns = ToNumbers(strValue)
                    Case "locked" : objData.LockedColumns = ToNumbers(strValue)
                    Case "rowheaders" : objData.RowHeadersVisible = Boolean.Parse(strValue.Trim)
                    Case "viewmode" : objData.ViewMode = CType([Enum].Parse(GetType(ViewMode), strValue.Trim), ViewMode)
                    Case Else : Throw New FormatException("Unknown sheet layout setting: " & strKey)
                End Select
            Next
            Return objData
        End Function

        Private Shared Function ToNumbers(ByVal strValue As String) As Integer()
            Return strValue.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries) _
                           .Select(Function(s) Integer.Parse(s.Trim, CultureInfo.InvariantCulture)).ToArray
        End Function

        ''' <summary>Lays the sheet out: its size, header rows and texts, widths, hidden and locked columns, view mode.</summary>
        Friend Sub ApplyTo(ByVal objSheet As Sheet)
            Dim intColumns As Integer = Columns
            If intColumns < 0 Then
                intColumns = Math.Max(Widths.Length, If(Headers.Count = 0, 0, Headers.Max(Function(h) h.Length)))
            End If
            objSheet.MaxColumns = intColumns
            If Rows >= 0 Then objSheet.MaxRows = Rows
            If Headers.Count > 0 Then objSheet.ColumnHeaders.MaxRows = Headers.Count
            For intRow As Integer = 0 To Headers.Count - 1
                For intCol As Integer = 0 To Math.Min(Headers(intRow).Length, intColumns) - 1
                    objSheet.ColumnHeaders(intCol, intRow).Value = Headers(intRow)(intCol)
                Next
            Next
            For intCol As Integer = 0 To Math.Min(Widths.Length, intColumns) - 1
                objSheet.Columns(intCol).Width = Widths(intCol)
            Next
            For Each intCol As Integer In HiddenColumns
                If intCol >= 0 AndAlso intCol < intColumns Then objSheet.Columns(intCol).Hidden = True
            Next
            For Each intCol As Integer In LockedColumns
                If intCol >= 0 AndAlso intCol < intColumns Then objSheet.Columns(intCol).m_blnLocked = True
            Next
            If RowHeadersVisible.HasValue Then objSheet.RowHeaders.Visible = RowHeadersVisible.Value
            If ViewMode.HasValue Then objSheet.ViewMode = ViewMode.Value
        End Sub
    End Class

    ''' <summary>Turns the text of a .resx entry into a SheetData.</summary>
    Public Class SheetDataConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then Return SheetData.Parse(CStr(value))
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class

End Namespace
