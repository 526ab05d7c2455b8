' Stand-in for GrapeCity.Win.Input.Edit (InputMan text box) on a WinForms TextBox: the
' allowed-character Format and AllowSpace, MaxLength counted in Shift-JIS bytes when
' LengthAsByte is on, padding to MaxLength with PadString when the field is left (AutoPad),
' whole-text selection on entry (HighlightText) and the enabled/disabled colours.

Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.GrapeCity.Win.Input

    Public Class Edit
        Inherits TextBox
        Implements ISupportInitialize

        Private m_intInitDepth As Integer
        Private m_blnSelectOnClick As Boolean
        Private m_blnFixing As Boolean
        Private m_blnEditing As Boolean
        Private m_intMaxLength As Integer = 32767
        Private m_blnLengthAsByte As Boolean
        Private m_strFormat As String = ""
        Private m_enmAllowSpace As AllowSpace = AllowSpace.Disable
        Private m_enmHAlign As AlignHorizontal = AlignHorizontal.Left
        Private m_objColorsField As InputColors

        ''' <summary>Characters the field takes ("9", "#", "A", "a", "@", combined); "" takes all.</summary>
        Public Property Format As String
            Get
                Return m_strFormat
            End Get
            Set(ByVal value As String)
                m_strFormat = If(value, "")
                Reformat()
            End Set
        End Property

        Public Property AllowSpace As AllowSpace
            Get
                Return m_enmAllowSpace
            End Get
            Set(ByVal value As AllowSpace)
                m_enmAllowSpace = value
                Reformat()
            End Set
        End Property

        ''' <summary>The most characters, or Shift-JIS bytes when LengthAsByte is on.</summary>
        Public Overrides Property MaxLength As Integer
            Get
                Return m_intMaxLength
            End Get
            Set(ByVal value As Integer)
                m_intMaxLength = value
                MyBase.MaxLength = value
                Reformat()
            End Set
        End Property

        Public Property LengthAsByte As Boolean
            Get
                Return m_blnLengthAsByte
            End Get
            Set(ByVal value As Boolean)
                m_blnLengthAsByte = value
                Reformat()
            End Set
        End Property

        ''' <summary>Pads a non-empty text on the left with PadString up to MaxLength when the field is left.</summary>
        Public Property AutoPad As Boolean
        Public Property PadString As Char = " "c
        ''' <summary>Selects the whole text when the field gets the focus.</summary>
        Public Property HighlightText As Boolean
        ''' <summary>
        ''' TextVAlign is only stored in this stub, and nothing reads it, so the text sits wherever
        ''' the underlying TextBox puts it; in InputMan this property sets the vertical position of
        ''' the text in the field.
        ''' </summary>
        Public Property TextVAlign As AlignVertical = AlignVertical.Middle
        ''' <summary>
        ''' ScrollBarMode is also only stored here, so the scroll bars shown come from the TextBox's
        ''' own ScrollBars setting alone; in InputMan this property decides how the scroll bars of a
        ''' multi-line field show.
        ''' </summary>
        Public Property ScrollBarMode As ScrollBarMode = ScrollBarMode.Fixed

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

        ''' <summary>Text set by code is cut to the Format and MaxLength; only what the user typed is padded (AutoPad, when the field is left).</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                If m_intInitDepth > 0 Then
                    MyBase.Text = value
                Else
                    MyBase.Text = Normalize(value)
                End If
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

        ''' <summary>The text with the characters the Format refuses taken out, cut to MaxLength.</summary>
        Private Function Normalize(ByVal strText As String) As String
            Dim sb As New System.Text.StringBuilder
            For Each ch As Char In If(strText, "")
                Dim chAdjusted As Char = InputText.Adjust(ch, m_strFormat)
                If (Multiline AndAlso (ch = vbCr OrElse ch = vbLf)) OrElse InputText.IsAllowed(chAdjusted, m_strFormat, m_enmAllowSpace) Then
                    sb.Append(chAdjusted)
                End If
            Next
            Return InputText.CutToLength(sb.ToString(), m_intMaxLength, m_blnLengthAsByte)
        End Function

        Private Function Pad(ByVal strText As String) As String
            If Not AutoPad OrElse strText = "" OrElse m_intMaxLength <= 0 Then Return strText
            Dim intMissing As Integer = m_intMaxLength - InputText.Measure(strText, m_blnLengthAsByte)
            If intMissing <= 0 Then Return strText
            Dim intPadUnits As Integer = If(m_blnLengthAsByte, InputText.ByteCount(PadString), 1)
            Return New String(PadString, intMissing \ intPadUnits) & strText
        End Function

        Private Sub Reformat()
            If m_intInitDepth > 0 Then Return
            Dim strFixed As String = Normalize(MyBase.Text)
            If strFixed <> MyBase.Text Then MyBase.Text = strFixed
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not [ReadOnly] Then
                Dim ch As Char = InputText.Adjust(e.KeyChar, m_strFormat)
                If Not InputText.IsAllowed(ch, m_strFormat, m_enmAllowSpace) Then
                    e.Handled = True
                Else
                    Dim strNew As String = MyBase.Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, ch)
                    If m_intMaxLength > 0 AndAlso InputText.Measure(strNew, m_blnLengthAsByte) > m_intMaxLength Then
                        e.Handled = True
                    ElseIf ch <> e.KeyChar Then
                        e.KeyChar = ch
                    End If
                End If
            End If
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>Pasted or typed text that the Format or MaxLength refuses is put right before TextChanged is raised.</summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If m_intInitDepth = 0 AndAlso Not m_blnFixing Then
                Dim strFixed As String = Normalize(MyBase.Text)
                If strFixed <> MyBase.Text Then
                    Dim intCaret As Integer = Math.Min(SelectionStart, strFixed.Length)
                    m_blnFixing = True
                    Try
                        MyBase.Text = strFixed
                        SelectionStart = intCaret
                    Finally
                        m_blnFixing = False
                    End Try
                    Return
                End If
            End If
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            m_blnEditing = True
            MyBase.OnEnter(e)
            If HighlightText Then
                SelectAll()
                m_blnSelectOnClick = True
            End If
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            m_blnEditing = False
            Dim strPadded As String = Pad(MyBase.Text)
            If strPadded <> MyBase.Text Then MyBase.Text = strPadded
            MyBase.OnLeave(e)
        End Sub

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
                Dim strFixed As String = Normalize(MyBase.Text)
                If strFixed <> MyBase.Text Then MyBase.Text = strFixed
                m_objColors.Apply()
            End If
        End Sub
    End Class

End Namespace
