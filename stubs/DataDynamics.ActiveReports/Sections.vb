' Stands in for the sections of a DataDynamics ActiveReports report (ReportHeader, PageHeader,
' Detail, PageFooter, ReportFooter) and their collections: bands of a given height holding controls.
Imports System.Collections.ObjectModel

Namespace Global.DataDynamics.ActiveReports

    Public MustInherit Class Section
        Public Property Name As String = ""
        ''' <summary>Height in inches.</summary>
        Public Property Height As Single
        Public ReadOnly Property Controls As New ControlCollection

        ''' <summary>Raised each time the section is about to be placed on a page.</summary>
        Public Event Format As EventHandler

        Friend Sub OnFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ReportHeader
        Inherits Section
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    Public Class Detail
        Inherits Section
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    Public Class ReportFooter
        Inherits Section
    End Class

    ''' <summary>The report's sections, by name or index.</summary>
    Public Class SectionCollection
        Inherits KeyedCollection(Of String, Section)

        Protected Overrides Function GetKeyForItem(ByVal item As Section) As String
            Return item.Name
        End Function

        ''' <summary>The first section of the given kind, or Nothing.</summary>
        Friend Function OfKind(Of T As Section)() As T
            Return Me.OfType(Of T)().FirstOrDefault()
        End Function
    End Class

    ''' <summary>A section's controls in layout order, by index or by name.</summary>
    Public Class ControlCollection
        Implements IEnumerable(Of ARControl)

        Private ReadOnly P_lstItems As New List(Of ARControl)

        Default Public ReadOnly Property Item(ByVal index As Integer) As ARControl
            Get
                Return P_lstItems(index)
            End Get
        End Property

        ''' <summary>By name (Nothing when none has it). Typed Object: callers set Text on it late-bound.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return P_lstItems.Find(Function(c) c.Name = name)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return P_lstItems.Count
            End Get
        End Property

        Friend Sub Add(ByVal control As ARControl)
            P_lstItems.Add(control)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ARControl) Implements IEnumerable(Of ARControl).GetEnumerator
            Return P_lstItems.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return P_lstItems.GetEnumerator()
        End Function
    End Class

End Namespace
