' Stand-in for TORVAVIK.Win.Controls.ListEx (outside library): an InputMan-style list box on a
' WinForms ListBox whose items are GrapeCity.Win.Input.ListItem. Each row shows the item's
' Content in a column ContentWidth wide (or as wide as the widest Content with ContentAutoFit)
' and its Description beside it; ItemUpDown moves the selected item.

Imports System.ComponentModel
Imports System.Windows.Forms
Imports GrapeCity.Win.Input

Namespace Global.TORVAVIK.Win.Controls

    Public Class ListEx
        Inherits ListBox
        Implements ISupportInitialize

        ''' <summary>Where ItemUpDown moves the selected item: one row, or one page of rows.</summary>
        Public Enum ItemUpDownMember
            Up
            Down
            PageUp
            PageDown
        End Enum

        Private WithEvents m_objItems As New ListItemCollection
        Private m_blnContentAutoFit As Boolean = True
        Private m_intContentWidth As Integer = 100
        Private m_enmStyle As ListBoxStyle = ListBoxStyle.Plain

        Public Sub New()
            DrawMode = DrawMode.OwnerDrawFixed
            m_objItems.SelectedSource = Function() SelectedItem
        End Sub

        Public Shadows ReadOnly Property Items As ListItemCollection
            Get
                Return m_objItems
            End Get
        End Property

        Public Shadows Property SelectedItem As ListItem
            Get
                Return TryCast(MyBase.SelectedItem, ListItem)
            End Get
            Set(ByVal value As ListItem)
                MyBase.SelectedIndex = MyBase.Items.IndexOf(value)
            End Set
        End Property

        ''' <summary>True sizes the Content column to the widest Content; False uses ContentWidth.</summary>
        Public Property ContentAutoFit As Boolean
            Get
                Return m_blnContentAutoFit
            End Get
            Set(ByVal value As Boolean)
                m_blnContentAutoFit = value
                Invalidate()
            End Set
        End Property

        Public Property ContentWidth As Integer
            Get
                Return m_intContentWidth
            End Get
            Set(ByVal value As Integer)
                m_intContentWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Grid draws a line after the Content column and under each row.</summary>
        Public Property ListBoxStyle As ListBoxStyle
            Get
                Return m_enmStyle
            End Get
            Set(ByVal value As ListBoxStyle)
                m_enmStyle = value
                Invalidate()
            End Set
        End Property

        Public Property ScrollBarMode As ScrollBarMode = ScrollBarMode.Fixed

        ''' <summary>Vertical (or Both) keeps the vertical scroll bar shown, as ScrollBarMode.Fixed asks.</summary>
        Public Property ScrollBars As ScrollBars
            Get
                Return If(ScrollAlwaysVisible, ScrollBars.Vertical, ScrollBars.None)
            End Get
            Set(ByVal value As ScrollBars)
                ScrollAlwaysVisible = (value = ScrollBars.Vertical OrElse value = ScrollBars.Both) AndAlso ScrollBarMode = ScrollBarMode.Fixed
            End Set
        End Property

        ''' <summary>Moves the selected item up or down one row (Up/Down) or one page of rows (PageUp/PageDown), keeping it selected.</summary>
        Public Sub ItemUpDown(ByVal member As ItemUpDownMember)
            Dim intFrom As Integer = MyBase.SelectedIndex
            If intFrom < 0 Then Return
            Dim intPage As Integer = Math.Max(1, ClientSize.Height \ Math.Max(1, ItemHeight))
            Dim intTo As Integer
            Select Case member
                Case ItemUpDownMember.Up : intTo = intFrom - 1
                Case ItemUpDownMember.Down : intTo = intFrom + 1
                Case ItemUpDownMember.PageUp : intTo = intFrom - intPage
                Case Else : intTo = intFrom + intPage
            End Select
            intTo = Math.Max(0, Math.Min(m_objItems.Count - 1, intTo))
            If intTo = intFrom Then Return
            Dim objItem As ListItem = m_objItems(intFrom)
            m_objItems.Move(intFrom, intTo)
            MyBase.SelectedIndex = MyBase.Items.IndexOf(objItem)
        End Sub

        Private Sub m_objItems_Changed(ByVal item As ListItem, ByVal enmChange As ListChange) Handles m_objItems.Changed
            Select Case enmChange
                Case ListChange.Added
                    MyBase.Items.Add(item)
                Case ListChange.Content
                    Invalidate()
                Case Else
                    Dim objSelected As ListItem = SelectedItem
                    BeginUpdate()
                    MyBase.Items.Clear()
                    For Each objItem As ListItem In m_objItems
                        MyBase.Items.Add(objItem)
                    Next
                    EndUpdate()
                    If objSelected IsNot Nothing Then MyBase.SelectedIndex = MyBase.Items.IndexOf(objSelected)
            End Select
        End Sub

        Private Function ContentColumnWidth(ByVal g As Graphics) As Integer
            If Not m_blnContentAutoFit Then Return m_intContentWidth
            Dim intWidth As Integer = 0
            For Each objItem As ListItem In m_objItems
                intWidth = Math.Max(intWidth, TextRenderer.MeasureText(g, objItem.Content, Font).Width)
            Next
            Return intWidth + 4
        End Function

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 AndAlso e.Index < MyBase.Items.Count Then
                Dim objItem As ListItem = CType(MyBase.Items(e.Index), ListItem)
                Dim colText As Color = If((e.State And DrawItemState.Selected) = DrawItemState.Selected, SystemColors.HighlightText, ForeColor)
                Dim intColumn As Integer = ContentColumnWidth(e.Graphics)
                Dim rctContent As New Rectangle(e.Bounds.X, e.Bounds.Y, intColumn, e.Bounds.Height)
                Dim rctDescription As New Rectangle(e.Bounds.X + intColumn + 2, e.Bounds.Y, Math.Max(0, e.Bounds.Width - intColumn - 2), e.Bounds.Height)
                Dim enmFlags As TextFormatFlags = TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
                TextRenderer.DrawText(e.Graphics, objItem.Content, Font, rctContent, colText, enmFlags)
                TextRenderer.DrawText(e.Graphics, objItem.Description, Font, rctDescription, colText, enmFlags)
                If m_enmStyle = ListBoxStyle.Grid Then
                    Using pen As New Pen(SystemColors.ControlLight)
                        e.Graphics.DrawLine(pen, e.Bounds.X + intColumn, e.Bounds.Top, e.Bounds.X + intColumn, e.Bounds.Bottom - 1)
                        e.Graphics.DrawLine(pen, e.Bounds.Left, e.Bounds.Bottom - 1, e.Bounds.Right, e.Bounds.Bottom - 1)
                    End Using
                End If
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub
    End Class

End Namespace
