' Stand-in for GrapeCity.Win.Input.Mask (InputMan mask box). The MaskFormat pattern is handed
' on to a WinForms MaskedTextBox, which places typed characters in its input positions. Text
' holds the input with the literals ("" while nothing is typed), Value the input alone;
' ValueChanged is raised when the input changes. TabAction.Field lets Tab move between the
' input fields of the pattern.

Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.GrapeCity.Win.Input

    Public Class Mask
        Inherits MaskedTextBox
        Implements ISupportInitialize

        Public Event ValueChanged As EventHandler

        Private m_intInitDepth As Integer
        Private m_blnSelectOnClick As Boolean
        Private m_objFormat As MaskFormat
        Private m_strLastValue As String = ""
        Private m_enmHAlign As AlignHorizontal = AlignHorizontal.Left
        Private m_objColorsField As InputColors

        Public Property Format As MaskFormat
            Get
                Return m_objFormat
            End Get
            Set(ByVal value As MaskFormat)
                Dim strValue As String = Me.Value
                m_objFormat = value
                MyBase.Mask = If(value Is Nothing, "", value.ToMaskedTextBoxMask())
                If strValue <> "" Then Me.Value = strValue
                CheckValueChanged()
            End Set
        End Property

        ''' <summary>The typed characters without the literals of the pattern.</summary>
        Public Property Value As String
            Get
                If MyBase.Mask = "" Then Return MyBase.Text
                Return MaskedTextProvider.ToString(False, False).TrimEnd()
            End Get
            Set(ByVal value As String)
                MyBase.Text = If(value, "")
                CheckValueChanged()
            End Set
        End Property

        ''' <summary>The input with the literals of the pattern; "" while nothing is typed.</summary>
        Public Overrides Property Text As String
            Get
                If MyBase.Mask <> "" AndAlso MaskedTextProvider.AssignedEditPositionCount = 0 Then Return ""
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = If(value, "")
                CheckValueChanged()
            End Set
        End Property

        Public Property TabAction As TabAction = TabAction.Control
        Public Property HighlightText As HighlightText = HighlightText.None
        ''' <summary>
        ''' TextVAlign is only stored in this stub and never moves the text, unlike InputMan, where
        ''' it sets where the text sits between the top and bottom of the box.
        ''' </summary>
        Public Property TextVAlign As AlignVertical = AlignVertical.Middle

        Public Property TextHAlign As AlignHorizontal
            Get
                Return m_enmHAlign
            End Get
            Set(ByVal value As AlignHorizontal)
                m_enmHAlign = value
                TextAlign = InputText.ToAlignment(value)
            End Set
        End Property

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

        Private Sub CheckValueChanged()
            If m_intInitDepth > 0 Then Return
            Dim strValue As String = Me.Value
            If strValue = m_strLastValue Then Return
            m_strLastValue = strValue
            OnValueChanged(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnValueChanged(ByVal e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            CheckValueChanged()
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            If HighlightText <> HighlightText.None Then
                SelectAll()
                m_blnSelectOnClick = True
            End If
        End Sub

        ''' <summary>With TabAction.Field, Tab (Shift+Tab) goes to the next (previous) input field before leaving the control.</summary>
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If TabAction = TabAction.Field AndAlso (keyData And Keys.KeyCode) = Keys.Tab _
               AndAlso (keyData And (Keys.Control Or Keys.Alt)) = Keys.None AndAlso MyBase.Mask <> "" Then
                Dim intTarget As Integer = FieldStart(SelectionStart, (keyData And Keys.Shift) = Keys.Shift)
                If intTarget >= 0 Then
                    SelectionStart = intTarget
                    SelectionLength = 0
                    Return True
                End If
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        ''' <summary>Start of the next (or previous) run of input positions from intPos; -1 when there is none.</summary>
        Private Function FieldStart(ByVal intPos As Integer, ByVal blnBack As Boolean) As Integer
            Dim objProvider As MaskedTextProvider = MaskedTextProvider
            Dim lstStarts As New List(Of Integer)
            For i As Integer = 0 To objProvider.Length - 1
                If objProvider.IsEditPosition(i) AndAlso (i = 0 OrElse Not objProvider.IsEditPosition(i - 1)) Then lstStarts.Add(i)
            Next
            If blnBack Then
                Dim intCurrent As Integer = lstStarts.Where(Function(s) s <= intPos).DefaultIfEmpty(-1).Max()
                Return lstStarts.Where(Function(s) s < intCurrent).DefaultIfEmpty(-1).Max()
            End If
            Return lstStarts.Where(Function(s) s > intPos).DefaultIfEmpty(-1).Min()
        End Function

        ''' <summary>A click that brought the focus keeps the whole text selected.</summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If m_blnSelectOnClick AndAlso SelectionLength = 0 Then SelectAll()
            m_blnSelectOnClick = False
            MyBase.OnMouseUp(e)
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
                m_strLastValue = Me.Value
                m_objColors.Apply()
            End If
        End Sub
    End Class

End Namespace
