' Stands in for DataDynamics ActiveReports' ActiveReport: a report whose sections and controls come
' from an embedded layout file (.rpx, plain XML) and whose Run lays the data rows out on pages and
' keeps them in its Document. This is not the maker's renderer: pages break when the next band no
' longer fits above the page footer.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Xml.Linq

Namespace Global.DataDynamics.ActiveReports

    Public Class ActiveReport
        Inherits Component

        ''' <summary>Raised once at the start of Run, before any row is read.</summary>
        Public Event ReportStart As EventHandler
        ''' <summary>Raised as each page begins, with PageNumber already set to it.</summary>
        Public Event PageStart As EventHandler

        Private ReadOnly P_objSections As New SectionCollection
        Private ReadOnly P_objDocument As New Global.DataDynamics.ActiveReports.Document.Document
        Private P_intPageNumber As Integer

        ' Paper and margins in inches (A4 unless the layout says otherwise).
        Private P_sngPaperWidth As Single = 8.27F
        Private P_sngPaperHeight As Single = 11.69F
        Private P_sngMarginLeft As Single = 0.5F
        Private P_sngMarginTop As Single = 0.5F
        Private P_sngMarginBottom As Single = 0.5F

        ' Page being laid out by Run and the next free position on it, in inches from its top.
        Private P_objPage As Global.DataDynamics.ActiveReports.Document.Page
        Private P_dblY As Double
        ' Rows laid out so far, for the boxes that show a sum of a column.
        Private ReadOnly P_lstRowsDone As New List(Of DataRow)

        Public ReadOnly Property Sections As SectionCollection
            Get
                Return P_objSections
            End Get
        End Property

        Public ReadOnly Property Document As Global.DataDynamics.ActiveReports.Document.Document
            Get
                Return P_objDocument
            End Get
        End Property

        ''' <summary>The rows of the Detail section: a DataTable (or DataView).</summary>
        Public Property DataSource As Object

        ''' <summary>Number of the page being laid out (from 1).</summary>
        Public ReadOnly Property PageNumber As Integer
            Get
                Return P_intPageNumber
            End Get
        End Property

        Public Shared Function CmToInch(ByVal cm As Single) As Single
            Return cm / 2.54F
        End Function

        ''' <summary>
        ''' Reads the layout embedded in the assembly of the given type: a Report element (paper and
        ''' margins) holding one element per section (ReportHeader, PageHeader, Detail, PageFooter,
        ''' ReportFooter), each holding its controls (Label, TextBox, Line, Shape, Picture) in order.
        ''' </summary>
        Public Sub LoadLayout(ByVal type As Type, ByVal resourceName As String)
            Dim objXml As XDocument
            Using objStream As IO.Stream = type.Assembly.GetManifestResourceStream(resourceName)
                If objStream Is Nothing Then
                    Throw New IO.FileNotFoundException("レイアウト " & resourceName & " が見つかりません。", resourceName)
                End If
                objXml = XDocument.Load(objStream)
            End Using

            Dim objRoot As XElement = objXml.Root
            P_sngPaperWidth = Num(objRoot, "PaperWidth", P_sngPaperWidth)
            P_sngPaperHeight = Num(objRoot, "PaperHeight", P_sngPaperHeight)
            P_sngMarginLeft = Num(objRoot, "LeftMargin", P_sngMarginLeft)
            P_sngMarginTop = Num(objRoot, "TopMargin", P_sngMarginTop)
            P_sngMarginBottom = Num(objRoot, "BottomMargin", P_sngMarginBottom)

            P_objSections.Clear()
            For Each objElement As XElement In objRoot.Elements()
                Dim objSection As Section
                Select Case objElement.Name.LocalName
                    Case "ReportHeader" : objSection = New ReportHeader
                    Case "PageHeader" : objSection = New PageHeader
                    Case "Detail" : objSection = New Detail
                    Case "PageFooter" : objSection = New PageFooter
                    Case "ReportFooter" : objSection = New ReportFooter
                    Case Else
                        Throw New FormatException(resourceName & ": 不明なセクション " & objElement.Name.LocalName)
                End Select
                objSection.Name = If(CStr(objElement.Attribute("Name")), objElement.Name.LocalName)
                objSection.Height = Num(objElement, "Height", 0)
                For Each objControlElement As XElement In objElement.Elements()
                    objSection.Controls.Add(ReadControl(objControlElement, resourceName))
                Next
                P_objSections.Add(objSection)
            Next
        End Sub

        Private Shared Function ReadControl(ByVal e As XElement, ByVal resourceName As String) As ARControl
            Dim objControl As ARControl
            Select Case e.Name.LocalName
                Case "Label" : objControl = New Label
                Case "TextBox" : objControl = New TextBox
                Case "Line" : objControl = New Line
                Case "Shape" : objControl = New Shape
                Case "Picture" : objControl = New Picture
                Case Else
                    Throw New FormatException(resourceName & ": 不明なコントロール " & e.Name.LocalName)
            End Select
            objControl.Name = CStr(e.Attribute("Name")) & ""
            objControl.Left = Num(e, "Left", 0)
            objControl.Top = Num(e, "Top", 0)
            objControl.Width = Num(e, "Width", 0)
            objControl.Height = Num(e, "Height", 0)
            objControl.Visible = (CStr(e.Attribute("Visible")) <> "False")

            If TypeOf objControl Is TextControl Then
                Dim objText As TextControl = DirectCast(objControl, TextControl)
                objText.Text = CStr(e.Attribute("Text")) & ""
                objText.BackColor = Colour(e, "BackColor", objText.BackColor)
                objText.ForeColor = Colour(e, "ForeColor", objText.ForeColor)
                objText.Font = TextControl.FontOf(If(CStr(e.Attribute("FontName")), objText.Font.Name),
                                                  Num(e, "FontSize", objText.Font.Size),
                                                  If(CStr(e.Attribute("Bold")) = "True", FontStyle.Bold, FontStyle.Regular))
                Select Case CStr(e.Attribute("Alignment"))
                    Case "Center" : objText.Alignment = StringAlignment.Center
                    Case "Right" : objText.Alignment = StringAlignment.Far
                End Select
                If TypeOf objControl Is TextBox Then
                    With DirectCast(objControl, TextBox)
                        .DataField = CStr(e.Attribute("DataField")) & ""
                        .OutputFormat = CStr(e.Attribute("OutputFormat")) & ""
                        .SummaryType = CStr(e.Attribute("SummaryType")) & ""
                    End With
                End If
            ElseIf TypeOf objControl Is Line Then
                With DirectCast(objControl, Line)
                    .LineWeight = Num(e, "LineWeight", .LineWeight)
                    .LineColor = Colour(e, "LineColor", .LineColor)
                End With
            ElseIf TypeOf objControl Is Shape Then
                With DirectCast(objControl, Shape)
                    .LineWeight = Num(e, "LineWeight", .LineWeight)
                    .LineColor = Colour(e, "LineColor", .LineColor)
                    .BackColor = Colour(e, "BackColor", .BackColor)
                End With
            End If
            Return objControl
        End Function

        Private Shared Function Num(ByVal e As XElement, ByVal name As String, ByVal dflt As Single) As Single
            Dim strValue As String = CStr(e.Attribute(name))
            Return If(strValue Is Nothing, dflt, Single.Parse(strValue, CultureInfo.InvariantCulture))
        End Function

        Private Shared Function Colour(ByVal e As XElement, ByVal name As String, ByVal dflt As Color) As Color
            Dim strValue As String = CStr(e.Attribute(name))
            If strValue Is Nothing Then Return dflt
            If strValue = "Transparent" Then Return Color.Transparent
            Return ColorTranslator.FromHtml(strValue)
        End Function

        ''' <summary>
        ''' Runs the report: ReportStart, then page by page the report header (page 1 only), page
        ''' header, one Detail band per data row (its TextBoxes bound by DataField, then Format), the
        ''' report footer and the page footer at the foot of each page. The pages go to Document.Pages.
        ''' </summary>
        Public Sub Run()
            P_objDocument.Pages.Clear()
            P_lstRowsDone.Clear()
            P_intPageNumber = 0
            RaiseEvent ReportStart(Me, EventArgs.Empty)

            Dim objDetail As Detail = P_objSections.OfKind(Of Detail)()
            Dim objRows As IEnumerable = Nothing
            If TypeOf DataSource Is DataTable Then
                objRows = DirectCast(DataSource, DataTable).Rows
            ElseIf TypeOf DataSource Is DataView Then
                objRows = DirectCast(DataSource, DataView)
            End If

            StartPage()
            If objDetail IsNot Nothing AndAlso objRows IsNot Nothing Then
                For Each objRow As Object In objRows
                    ' The break comes before the row is formatted, so Format sees its own page.
                    If Not Fits(objDetail) Then
                        EndPage()
                        StartPage()
                    End If
                    Dim objDataRow As DataRow = If(TypeOf objRow Is DataRowView, DirectCast(objRow, DataRowView).Row, DirectCast(objRow, DataRow))
                    Bind(objDetail, objDataRow)
                    Place(objDetail)
                    P_lstRowsDone.Add(objDataRow)
                Next
            End If
            Dim objReportFooter As ReportFooter = P_objSections.OfKind(Of ReportFooter)()
            If objReportFooter IsNot Nothing Then
                If Not Fits(objReportFooter) Then
                    EndPage()
                    StartPage()
                End If
                Place(objReportFooter)
            End If
            EndPage()

            ' The page count is known only now.
            For Each objPage As Global.DataDynamics.ActiveReports.Document.Page In P_objDocument.Pages
                For Each objItem As ARControl In objPage.Items
                    If TypeOf objItem Is TextBox AndAlso DirectCast(objItem, TextBox).SummaryType = "PageCount" Then
                        DirectCast(objItem, TextBox).Text = P_objDocument.Pages.Count.ToString()
                    End If
                Next
            Next
        End Sub

        Private Sub Bind(ByVal section As Section, ByVal row As DataRow)
            For Each objControl As ARControl In section.Controls
                Dim objText As TextBox = TryCast(objControl, TextBox)
                If objText IsNot Nothing AndAlso objText.DataField <> "" Then
                    objText.Value = row(objText.DataField)
                End If
            Next
        End Sub

        Private Sub StartPage()
            P_intPageNumber += 1
            P_objPage = New Global.DataDynamics.ActiveReports.Document.Page(P_sngPaperWidth, P_sngPaperHeight)
            P_dblY = P_sngMarginTop
            RaiseEvent PageStart(Me, EventArgs.Empty)
            If P_intPageNumber = 1 Then Place(P_objSections.OfKind(Of ReportHeader)())
            Place(P_objSections.OfKind(Of PageHeader)())
        End Sub

        Private Sub EndPage()
            Dim objFooter As PageFooter = P_objSections.OfKind(Of PageFooter)()
            If objFooter IsNot Nothing Then
                P_dblY = P_sngPaperHeight - P_sngMarginBottom - objFooter.Height
                Place(objFooter)
            End If
            P_objDocument.Pages.Add(P_objPage)
        End Sub

        ''' <summary>Whether the section still fits above the page footer.</summary>
        Private Function Fits(ByVal section As Section) As Boolean
            Dim objFooter As PageFooter = P_objSections.OfKind(Of PageFooter)()
            Dim dblBottom As Double = P_sngPaperHeight - P_sngMarginBottom - If(objFooter Is Nothing, 0, objFooter.Height)
            Return P_dblY + section.Height <= dblBottom + 0.001
        End Function

        ''' <summary>Formats the section and copies what its visible controls show onto the page.</summary>
        Private Sub Place(ByVal section As Section)
            If section Is Nothing Then Return
            section.OnFormat()
            For Each objControl As ARControl In section.Controls
                If objControl.Visible Then
                    Dim objCopy As ARControl = objControl.Snapshot(P_sngMarginLeft, CSng(P_dblY))
                    Dim objText As TextBox = TryCast(objCopy, TextBox)
                    If objText IsNot Nothing Then
                        Select Case objText.SummaryType
                            Case "PageNumber"
                                objText.Text = P_intPageNumber.ToString()
                            Case "Sum"
                                ' The column's numbers over the rows laid out so far.
                                objText.Value = P_lstRowsDone.Sum(Function(r) If(IsNumeric(r(objText.DataField)), CDec(r(objText.DataField)), 0D))
                        End Select
                    End If
                    P_objPage.Items.Add(objCopy)
                End If
            Next
            P_dblY += section.Height
        End Sub

    End Class

End Namespace
