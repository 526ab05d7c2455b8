' Stand-in for the list items of GrapeCity.Win.Input (InputMan): ListItemBase, ListItem and
' the item collection of Combo and of the list control. An item has a shown text (Content),
' a Value, a Description, and may be hidden from the list (Visible).

Imports System.Runtime.CompilerServices

<Assembly: InternalsVisibleTo("TORVAVIK.Win.Controls")>

Namespace Global.GrapeCity.Win.Input

    Public Class ListItemBase
        Private m_objValue As Object

        Public Property Value As Object
            Get
                Return m_objValue
            End Get
            Set(ByVal value As Object)
                m_objValue = value
            End Set
        End Property
    End Class

    Public Class ListItem
        Inherits ListItemBase

        Private m_strContent As String = ""
        Private m_strDescription As String = ""
        Private m_blnVisible As Boolean = True
        Friend Owner As ListItemCollection

        Friend Sub New(ByVal content As String, ByVal value As Object, ByVal description As String)
            m_strContent = If(content, "")
            Me.Value = value
            m_strDescription = If(description, "")
        End Sub

        ''' <summary>The shown text.</summary>
        Public Property Content As String
            Get
                Return m_strContent
            End Get
            Set(ByVal value As String)
                m_strContent = If(value, "")
                If Owner IsNot Nothing Then Owner.OnItemChanged(Me, ListChange.Content)
            End Set
        End Property

        Public Property Description As String
            Get
                Return m_strDescription
            End Get
            Set(ByVal value As String)
                m_strDescription = If(value, "")
                If Owner IsNot Nothing Then Owner.OnItemChanged(Me, ListChange.Content)
            End Set
        End Property

        ''' <summary>False hides the item from the list; it keeps its index in Items.</summary>
        Public Property Visible As Boolean
            Get
                Return m_blnVisible
            End Get
            Set(ByVal value As Boolean)
                If m_blnVisible = value Then Return
                m_blnVisible = value
                If Owner IsNot Nothing Then Owner.OnItemChanged(Me, ListChange.Visibility)
            End Set
        End Property

        ''' <summary>True while the item is the selected item of its control.</summary>
        Public ReadOnly Property Selected As Boolean
            Get
                Return Owner IsNot Nothing AndAlso Owner.SelectedSource IsNot Nothing AndAlso Owner.SelectedSource() Is Me
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return m_strContent
        End Function
    End Class

    ''' <summary>What changed in an item collection.</summary>
    Friend Enum ListChange
        ''' <summary>An item was added at the end.</summary>
        Added
        ''' <summary>An item's shown text or description changed.</summary>
        Content
        ''' <summary>An item was hidden or shown.</summary>
        Visibility
        ''' <summary>Items were removed or reordered.</summary>
        Reset
    End Enum

    ''' <summary>The items of a Combo or list control, in order.</summary>
    Public Class ListItemCollection
        Implements IEnumerable(Of ListItem)

        Private ReadOnly m_lstItems As New List(Of ListItem)

        ''' <summary>Raised for each change, with the item concerned (Nothing for Reset).</summary>
        Friend Event Changed(ByVal item As ListItem, ByVal enmChange As ListChange)
        ''' <summary>The owner's selected item, read by ListItem.Selected.</summary>
        Friend SelectedSource As Func(Of ListItem)

        Friend Sub OnItemChanged(ByVal item As ListItem, ByVal enmChange As ListChange)
            RaiseEvent Changed(item, enmChange)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_lstItems.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ListItem
            Get
                Return m_lstItems(index)
            End Get
        End Property

        ''' <summary>Adds an item at the end and returns its index.</summary>
        Friend Function Add(ByVal item As ListItem) As Integer
            If item.Owner IsNot Nothing AndAlso item.Owner IsNot Me Then item.Owner.Remove(item)
            item.Owner = Me
            m_lstItems.Add(item)
            RaiseEvent Changed(item, ListChange.Added)
            Return m_lstItems.Count - 1
        End Function

        ''' <summary>Adds an item showing content and returns its index.</summary>
        Public Function Add(ByVal content As String) As Integer
            Return Add(New ListItem(content, Nothing, ""))
        End Function

        Public Sub Remove(ByVal item As ListItem)
            If item Is Nothing OrElse Not m_lstItems.Remove(item) Then Return
            item.Owner = Nothing
            RaiseEvent Changed(Nothing, ListChange.Reset)
        End Sub

        Public Sub Clear()
            For Each objItem As ListItem In m_lstItems
                objItem.Owner = Nothing
            Next
            m_lstItems.Clear()
            RaiseEvent Changed(Nothing, ListChange.Reset)
        End Sub

        Friend Function IndexOf(ByVal item As ListItem) As Integer
            Return m_lstItems.IndexOf(item)
        End Function

        ''' <summary>Moves the item at index intFrom to index intTo.</summary>
        Friend Sub Move(ByVal intFrom As Integer, ByVal intTo As Integer)
            Dim objItem As ListItem = m_lstItems(intFrom)
            m_lstItems.RemoveAt(intFrom)
            m_lstItems.Insert(intTo, objItem)
            RaiseEvent Changed(Nothing, ListChange.Reset)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ListItem) Implements IEnumerable(Of ListItem).GetEnumerator
            Return m_lstItems.GetEnumerator()
        End Function

        Private Function GetEnumeratorObject() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return m_lstItems.GetEnumerator()
        End Function
    End Class

End Namespace
