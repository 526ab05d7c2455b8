' Stand-in for GrapeCity.Win.Input.Combo (InputMan combo box) on a WinForms ComboBox: items
' with Content, Value and Description, items hidden from the list (Visible) that keep their
' index, selection by index, item or Value, MaxLength in Shift-JIS bytes when LengthAsByte is
' on, ReadOnly, and the enabled/disabled colours.

Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.GrapeCity.Win.Input

    ''' <summary>
    ''' Keeps every item in its own collection, while the base ComboBox list holds only the visible
    ''' items plus a selected or code-chosen hidden one, so SelectedIndex counts the full collection
    ''' rather than the shown list. Collection changes arrive through the Changed event and either
    ''' add the item to the list, refresh it in place, or call Rebuild. While the list is being
    ''' rewritten, m_blnRebuilding holds back SelectedIndexChanged and TextChanged, and Rebuild then
    ''' raises SelectedIndexChanged once if the selection was lost. A Value set between BeginInit
    ''' and EndInit is held until the outermost EndInit, which also reapplies the colours. ReadOnly
    ''' works by swallowing keys other than Tab, Enter and Escape, typed characters and wheel turns,
    ''' and by closing the list after it opens. MaxLength is checked on each key press against the
    ''' text the key would produce.
    ''' </summary>
    Public Class Combo
        Inherits ComboBox
        Implements ISupportInitialize

        Private WithEvents m_objItems As New ListItemCollection
        Private m_intInitDepth As Integer
        Private m_blnRebuilding As Boolean
        Private m_objForced As ListItem
        Private m_intMaxLength As Integer
        Private m_blnLengthAsByte As Boolean
        Private m_blnReadOnly As Boolean
        Private m_objPendingValue As Object
        Private m_objColorsField As InputColors

        Public Sub New()
            m_objItems.SelectedSource = Function() SelectedItem
        End Sub

        ''' <summary>All items, hidden ones included; indexes count them all.</summary>
        Public Shadows ReadOnly Property Items As ListItemCollection
            Get
                Return m_objItems
            End Get
        End Property

        ''' <summary>Index in Items of the selected item, -1 when none.</summary>
        Public Shadows Property SelectedIndex As Integer
            Get
                Dim objItem As ListItem = SelectedItem
                If objItem Is Nothing Then Return -1
                Return m_objItems.IndexOf(objItem)
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= m_objItems.Count Then
                    MyBase.SelectedIndex = -1
                    If DropDownStyle <> ComboBoxStyle.DropDownList Then MyBase.Text = ""
                    Return
                End If
                Dim objItem As ListItem = m_objItems(value)
                If MyBase.Items.IndexOf(objItem) < 0 Then
                    ' A hidden item can still be chosen by code: it joins the list while it is selected.
                    m_objForced = objItem
                    Rebuild()
                    m_objForced = Nothing
                End If
                MyBase.SelectedIndex = MyBase.Items.IndexOf(objItem)
            End Set
        End Property

        Public Shadows Property SelectedItem As ListItem
            Get
                Return TryCast(MyBase.SelectedItem, ListItem)
            End Get
            Set(ByVal value As ListItem)
                SelectedIndex = m_objItems.IndexOf(value)
            End Set
        End Property

        ''' <summary>Value of the selected item; setting it selects the first item of that Value (none when no item has it).</summary>
        Public Property Value As Object
            Get
                Dim objItem As ListItem = SelectedItem
                If objItem Is Nothing Then Return Nothing
                Return objItem.Value
            End Get
            Set(ByVal value As Object)
                If m_intInitDepth > 0 Then
                    m_objPendingValue = value
                    Return
                End If
                SelectedIndex = IndexOfValue(value)
            End Set
        End Property

        ''' <summary>Index of the first item whose Value reads as the same text, -1 when none.</summary>
        Friend Function IndexOfValue(ByVal value As Object) As Integer
            If value Is Nothing Then Return -1
            Dim strValue As String = value.ToString()
            For i As Integer = 0 To m_objItems.Count - 1
                If m_objItems(i).Value IsNot Nothing AndAlso m_objItems(i).Value.ToString() = strValue Then Return i
            Next
            Return -1
        End Function

        ''' <summary>The most characters typed, or Shift-JIS bytes when LengthAsByte is on (0: no limit).</summary>
        Public Shadows Property MaxLength As Integer
            Get
                Return m_intMaxLength
            End Get
            Set(ByVal value As Integer)
                m_intMaxLength = value
                MyBase.MaxLength = value
            End Set
        End Property

        Public Property LengthAsByte As Boolean
            Get
                Return m_blnLengthAsByte
            End Get
            Set(ByVal value As Boolean)
                m_blnLengthAsByte = value
            End Set
        End Property

        ''' <summary>True keeps the selection and text from being changed by the user.</summary>
        Public Property [ReadOnly] As Boolean
            Get
                Return m_blnReadOnly
            End Get
            Set(ByVal value As Boolean)
                m_blnReadOnly = value
                If value AndAlso DroppedDown Then DroppedDown = False
            End Set
        End Property

        Public Property HighlightText As HighlightText = HighlightText.None
        Public Property TextHAlign As AlignHorizontal = AlignHorizontal.Left
        Public Property TextVAlign As AlignVertical = AlignVertical.Middle

        Public Overrides Property BackColor As Color
            Get
                Return m_objColors.BackColor
            End Get
            Set(ByVal value As Color)
                m_objColors.BackColor = value
                m_objColors.Apply()
            End Set
        End Property

        Public Overrides Property ForeColor As Color
            Get
                Return m_objColors.ForeColor
            End Get
            Set(ByVal value As Color)
                m_objColors.ForeColor = value
                m_objColors.Apply()
            End Set
        End Property

        Public Property DisabledBackColor As Color
            Get
                Return m_objColors.DisabledBackColor
            End Get
            Set(ByVal value As Color)
                m_objColors.DisabledBackColor = value
                m_objColors.Apply()
            End Set
        End Property

        Public Property DisabledForeColor As Color
            Get
                Return m_objColors.DisabledForeColor
            End Get
            Set(ByVal value As Color)
                m_objColors.DisabledForeColor = value
                m_objColors.Apply()
            End Set
        End Property

        ''' <summary>The colours, made on first use: the base constructor already reads them.</summary>
        Private ReadOnly Property m_objColors As InputColors
            Get
                If m_objColorsField Is Nothing Then m_objColorsField = New InputColors(Me, AddressOf ApplyColors)
                Return m_objColorsField
            End Get
        End Property

        Private Sub ApplyColors(ByVal colBack As Color, ByVal colFore As Color)
            MyBase.BackColor = colBack
            MyBase.ForeColor = colFore
        End Sub

        Private Sub m_objItems_Changed(ByVal item As ListItem, ByVal enmChange As ListChange) Handles m_objItems.Changed
            If enmChange = ListChange.Added AndAlso item.Visible Then
                MyBase.Items.Add(item)
            ElseIf enmChange = ListChange.Content AndAlso MyBase.Items.IndexOf(item) >= 0 Then
                ' The list shows Content through ToString: putting the item back refreshes its text.
                Dim intNative As Integer = MyBase.Items.IndexOf(item)
                Dim blnSelected As Boolean = (MyBase.SelectedIndex = intNative)
                m_blnRebuilding = True
                Try
                    MyBase.Items(intNative) = item
                    If blnSelected Then MyBase.SelectedIndex = intNative
                Finally
                    m_blnRebuilding = False
                End Try
            ElseIf enmChange <> ListChange.Added Then
                Rebuild()
            End If
        End Sub

        ''' <summary>
        ''' Fills the list with the visible items, keeping the selected item (shown even when
        ''' hidden, until the selection moves). SelectedIndexChanged is raised once if the
        ''' selected item left the list.
        ''' </summary>
        Private Sub Rebuild()
            Dim objSelected As ListItem = SelectedItem
            Dim strText As String = MyBase.Text
            m_blnRebuilding = True
            Try
                BeginUpdate()
                MyBase.Items.Clear()
                For Each objItem As ListItem In m_objItems
                    If objItem.Visible OrElse objItem Is objSelected OrElse objItem Is m_objForced Then MyBase.Items.Add(objItem)
                Next
                EndUpdate()
                If objSelected IsNot Nothing AndAlso MyBase.Items.IndexOf(objSelected) >= 0 Then
                    MyBase.SelectedIndex = MyBase.Items.IndexOf(objSelected)
                Else
                    MyBase.SelectedIndex = -1
                    If DropDownStyle <> ComboBoxStyle.DropDownList Then
                        MyBase.Text = If(objSelected Is Nothing, strText, "")
                    End If
                End If
            Finally
                m_blnRebuilding = False
            End Try
            If objSelected IsNot Nothing AndAlso SelectedItem Is Nothing Then OnSelectedIndexChanged(EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            If m_blnRebuilding Then Return
            MyBase.OnSelectedIndexChanged(e)
            ' A drop-down list's text is its selection: Windows raises TextChanged with it, Mono does not.
            If DropDownStyle = ComboBoxStyle.DropDownList Then OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If m_blnRebuilding Then Return
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>Opening the list drops hidden items that are no longer selected.</summary>
        Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
            If m_blnReadOnly Then
                BeginInvoke(New MethodInvoker(Sub() DroppedDown = False))
            ElseIf MyBase.Items.Count <> m_objItems.Where(Function(i) i.Visible).Count() Then
                Rebuild()
            End If
            MyBase.OnDropDown(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If m_blnReadOnly AndAlso e.KeyCode <> Keys.Tab AndAlso e.KeyCode <> Keys.Enter AndAlso e.KeyCode <> Keys.Escape Then
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If m_blnReadOnly Then
                e.Handled = True
            ElseIf Not Char.IsControl(e.KeyChar) AndAlso DropDownStyle <> ComboBoxStyle.DropDownList AndAlso m_intMaxLength > 0 Then
                Dim intStart As Integer = Math.Min(SelectionStart, MyBase.Text.Length)
                Dim intLength As Integer = Math.Min(SelectionLength, MyBase.Text.Length - intStart)
                Dim strNew As String = MyBase.Text.Remove(intStart, intLength).Insert(intStart, e.KeyChar)
                If InputText.Measure(strNew, m_blnLengthAsByte) > m_intMaxLength Then e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If m_blnReadOnly AndAlso TypeOf e Is HandledMouseEventArgs Then
                CType(e, HandledMouseEventArgs).Handled = True
                Return
            End If
            MyBase.OnMouseWheel(e)
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            If HighlightText <> HighlightText.None AndAlso DropDownStyle <> ComboBoxStyle.DropDownList Then SelectAll()
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            m_objColors.Apply()
            MyBase.OnEnabledChanged(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_intInitDepth += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If m_intInitDepth > 0 Then m_intInitDepth -= 1
            If m_intInitDepth = 0 Then
                If m_objPendingValue IsNot Nothing Then
                    Dim intIndex As Integer = IndexOfValue(m_objPendingValue)
                    m_objPendingValue = Nothing
                    If intIndex >= 0 Then SelectedIndex = intIndex
                End If
                m_objColors.Apply()
            End If
        End Sub
    End Class

End Namespace
