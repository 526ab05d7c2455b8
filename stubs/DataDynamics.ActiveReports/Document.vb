' Stands in for DataDynamics.ActiveReports.Document: the pages a report run produced, the printer
' they go to, and printing them through System.Drawing.Printing.
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace Global.DataDynamics.ActiveReports.Document

    ''' <summary>One laid-out page: its size in inches and copies of the controls placed on it.</summary>
    Public Class Page
        Public ReadOnly Property Width As Single
        Public ReadOnly Property Height As Single
        Friend ReadOnly Property Items As New List(Of ARControl)

        Friend Sub New(ByVal width As Single, ByVal height As Single)
            Me.Width = width
            Me.Height = height
        End Sub

        ''' <summary>Draws the page from the paper's corner at k graphics units per inch.</summary>
        Friend Sub Draw(ByVal g As Graphics, ByVal k As Single)
            For Each objItem As ARControl In Items
                objItem.Draw(g, k)
            Next
        End Sub
    End Class

    Public Class Pages
        Inherits List(Of Page)
    End Class

    Public Class Printer
        ''' <summary>Starts as the system's default printer.</summary>
        Public Property PrinterName As String = New PrinterSettings().PrinterName
        Public Property DocumentName As String = ""
    End Class

    Public Class Document
        Public ReadOnly Property Pages As New Pages
        Public ReadOnly Property Printer As New Printer

        ''' <summary>
        ''' Prints every page on Printer. With showPrintDialog the user may pick the printer and
        ''' cancel (False is returned); with showProgress a status window shows the pages going out.
        ''' </summary>
        Public Function Print(ByVal showPrintDialog As Boolean, ByVal showProgress As Boolean) As Boolean
            If Pages.Count = 0 Then Return False
            Using objPrint As New PrintDocument()
                objPrint.DocumentName = Printer.DocumentName
                If Printer.PrinterName <> "" Then objPrint.PrinterSettings.PrinterName = Printer.PrinterName
                ' Paper of the pages' size (A4 for the layouts), in hundredths of an inch.
                Dim intW As Integer = CInt(Math.Round(Pages(0).Width * 100))
                Dim intH As Integer = CInt(Math.Round(Pages(0).Height * 100))
                Dim objPaper As PaperSize = objPrint.PrinterSettings.PaperSizes.Cast(Of PaperSize)().
                    FirstOrDefault(Function(p) Math.Abs(p.Width - intW) <= 2 AndAlso Math.Abs(p.Height - intH) <= 2)
                objPrint.DefaultPageSettings.PaperSize = If(objPaper, New PaperSize("Custom", intW, intH))
                objPrint.DefaultPageSettings.Landscape = False

                If showPrintDialog Then
                    Using objDialog As New PrintDialog()
                        objDialog.Document = objPrint
                        objDialog.UseEXDialog = True
                        If objDialog.ShowDialog() <> DialogResult.OK Then Return False
                    End Using
                End If
                objPrint.PrintController = If(showProgress,
                    DirectCast(New PrintControllerWithStatusDialog(New StandardPrintController()), PrintController),
                    New StandardPrintController())

                Dim intIndex As Integer = 0
                AddHandler objPrint.PrintPage,
                    Sub(sender As Object, e As PrintPageEventArgs)
                        ' Mono hands every page of a job the same Graphics: each page starts from its transform.
                        Dim objState As Drawing2D.GraphicsState = e.Graphics.Save()
                        ' In points, scaled to 1/300 inch: libgdiplus rounds each glyph's advance to whole
                        ' world units, and points are too coarse for 9 and 11 pt text. The graphics start at
                        ' the printable area, the pages at the paper's corner.
                        e.Graphics.PageUnit = GraphicsUnit.Point
                        e.Graphics.TranslateTransform(-e.PageSettings.HardMarginX * 0.72F, -e.PageSettings.HardMarginY * 0.72F)
                        e.Graphics.ScaleTransform(72.0F / 300.0F, 72.0F / 300.0F)
                        Pages(intIndex).Draw(e.Graphics, 300.0F)
                        e.Graphics.Restore(objState)
                        intIndex += 1
                        e.HasMorePages = intIndex < Pages.Count
                    End Sub
                Dim objForms As Form() = Application.OpenForms.Cast(Of Form)().ToArray()
                objPrint.Print()
                ' Mono's status window is left hidden, not closed, at the end of the job; it would keep the program from ending.
                For Each objForm As Form In Application.OpenForms.Cast(Of Form)().Except(objForms).ToArray()
                    objForm.Dispose()
                Next
            End Using
            Return True
        End Function
    End Class

End Namespace
