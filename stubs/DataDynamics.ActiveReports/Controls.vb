' Stands in for the report controls of DataDynamics ActiveReports (Label, TextBox, Line, Shape,
' Picture): boxes placed in a section, in inches, that draw what they show onto a page.
Imports System.Drawing.Drawing2D

Namespace Global.DataDynamics.ActiveReports

    ''' <summary>
    ''' A control of a report section. Position and size are in inches from the section's top left.
    ''' </summary>
    Public MustInherit Class ARControl
        Public Property Name As String = ""
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Visible As Boolean = True

        ''' <summary>
        ''' Draws the control at k graphics units per inch. (Mono's graphics misplace text under
        ''' inch units, so the scaling is done here.)
        ''' </summary>
        Friend MustOverride Sub Draw(ByVal g As Graphics, ByVal k As Single)

        ''' <summary>A copy of what the control shows now, moved by (dx, dy) onto a page.</summary>
        Friend Overridable Function Snapshot(ByVal dx As Single, ByVal dy As Single) As ARControl
            Dim objCopy As ARControl = DirectCast(MemberwiseClone(), ARControl)
            objCopy.Left += dx
            objCopy.Top += dy
            Return objCopy
        End Function

        Friend Function Bounds(ByVal k As Single) As RectangleF
            Return New RectangleF(Left * k, Top * k, Width * k, Height * k)
        End Function

        ''' <summary>A pen of the given width in points.</summary>
        Friend Shared Function NewPen(ByVal colour As Color, ByVal weight As Single, ByVal k As Single) As Pen
            Return New Pen(colour, weight / 72.0F * k)
        End Function
    End Class

    ''' <summary>Text in a box: the common part of Label and TextBox.</summary>
    Public MustInherit Class TextControl
        Inherits ARControl

        ' One font per name, size and style, kept for the life of the program and never finalized: a
        ' font (or its family) freed by libgdiplus on the finalizer thread, while another thread uses
        ' fonts or the program ends, can corrupt the heap.
        Private Shared ReadOnly s_dicFonts As New Dictionary(Of String, Font)

        Public Property Text As String = ""
        Public Property BackColor As Color = Color.Transparent
        Public Property ForeColor As Color = Color.Black
        Public Property Font As Font = FontOf("IPAGothic", 9.0F, FontStyle.Regular)
        Public Property Alignment As StringAlignment = StringAlignment.Near

        ''' <summary>The point font of the name, size and style, made once.</summary>
        Friend Shared Function FontOf(ByVal name As String, ByVal size As Single, ByVal style As FontStyle) As Font
            Dim strKey As String = name & "|" & size & "|" & style
            If Not s_dicFonts.ContainsKey(strKey) Then
                s_dicFonts(strKey) = New Font(name, size, style, GraphicsUnit.Point)
                GC.SuppressFinalize(s_dicFonts(strKey))
                GC.SuppressFinalize(s_dicFonts(strKey).FontFamily)
            End If
            Return s_dicFonts(strKey)
        End Function

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal k As Single)
            If BackColor.A <> 0 Then
                Using objBrush As New SolidBrush(BackColor)
                    g.FillRectangle(objBrush, Bounds(k))
                End Using
            End If
            If String.IsNullOrEmpty(Text) Then Return
            ' The size in graphics units: Mono sizes a point font by the screen's 96 dpi even on a
            ' printer page laid out in points, which printed text 4/3 too large.
            Using objFormat As New StringFormat(), objBrush As New SolidBrush(ForeColor),
                  objFont As New Font(Font.FontFamily, Font.SizeInPoints / 72.0F * k, Font.Style, GraphicsUnit.World)
                objFormat.Alignment = Alignment
                objFormat.LineAlignment = StringAlignment.Center
                ' A small inset keeps the text off the rules drawn on the box edges.
                Dim rect As RectangleF = Bounds(k)
                rect.Inflate(-0.03F * k, 0)
                g.DrawString(Text, objFont, objBrush, rect, objFormat)
            End Using
        End Sub
    End Class

    Public Class Label
        Inherits TextControl
    End Class

    Public Class TextBox
        Inherits TextControl

        Private P_objValue As Object

        ''' <summary>The Detail data column whose value the report binds to this box per row.</summary>
        Public Property DataField As String = ""
        ''' <summary>.NET number format applied to numeric values (e.g. "#,##0").</summary>
        Public Property OutputFormat As String = ""
        ''' <summary>
        ''' "PageNumber" or "PageCount": the box shows that page's number or the number of pages;
        ''' "Sum": the sum of its DataField over the data rows laid out so far.
        ''' </summary>
        Public Property SummaryType As String = ""

        ''' <summary>Setting a value shows it as text, numbers in the OutputFormat.</summary>
        Public Property Value As Object
            Get
                Return P_objValue
            End Get
            Set(ByVal value As Object)
                P_objValue = value
                If value Is Nothing OrElse IsDBNull(value) Then
                    Text = ""
                ElseIf OutputFormat <> "" AndAlso Not (TypeOf value Is String AndAlso Trim(CStr(value)) = "") AndAlso IsNumeric(value) Then
                    Text = CDec(value).ToString(OutputFormat)
                Else
                    Text = value.ToString()
                End If
            End Set
        End Property
    End Class

    Public Class Line
        Inherits ARControl

        ''' <summary>Pen width in points.</summary>
        Public Property LineWeight As Single = 1
        Public Property LineColor As Color = Color.Black

        ''' <summary>Runs from (Left, Top) to (Left + Width, Top + Height).</summary>
        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal k As Single)
            Using objPen As Pen = NewPen(LineColor, LineWeight, k)
                g.DrawLine(objPen, Left * k, Top * k, (Left + Width) * k, (Top + Height) * k)
            End Using
        End Sub
    End Class

    ''' <summary>A rectangle, filled with BackColor unless transparent.</summary>
    Public Class Shape
        Inherits ARControl

        Public Property LineWeight As Single = 1
        Public Property LineColor As Color = Color.Black
        Public Property BackColor As Color = Color.Transparent

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal k As Single)
            Dim rect As RectangleF = Bounds(k)
            If BackColor.A <> 0 Then
                Using objBrush As New SolidBrush(BackColor)
                    g.FillRectangle(objBrush, rect)
                End Using
            End If
            Using objPen As Pen = NewPen(LineColor, LineWeight, k)
                g.DrawRectangle(objPen, rect.X, rect.Y, rect.Width, rect.Height)
            End Using
        End Sub
    End Class

    ''' <summary>An image fitted into the box, keeping its proportions.</summary>
    Public Class Picture
        Inherits ARControl

        Public Property Image As Image

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal k As Single)
            If Image Is Nothing OrElse Image.Width = 0 OrElse Image.Height = 0 Then Return
            Dim rect As RectangleF = Bounds(k)
            Dim sngScale As Single = Math.Min(rect.Width / Image.Width, rect.Height / Image.Height)
            Dim sngW As Single = Image.Width * sngScale
            Dim sngH As Single = Image.Height * sngScale
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.DrawImage(Image, rect.X + (rect.Width - sngW) / 2, rect.Y + (rect.Height - sngH) / 2, sngW, sngH)
        End Sub
    End Class

End Namespace
