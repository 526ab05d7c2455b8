' Stand-in for GrapeCity.Win.Input.Number (InputMan number box) on a WinForms TextBox: a
' Nullable Decimal Value kept in step with the text, shown in DisplayFormat while the field
' does not have the focus and in Format while it is edited, held within MinValue..MaxValue
' and the digits of the Format, with ValueChanged raised on each change.

Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.GrapeCity.Win.Input

    Public Class Number
        Inherits TextBox
        Implements ISupportInitialize

        Public Event ValueChanged As EventHandler

        Private m_intInitDepth As Integer
        Private m_blnSelectOnClick As Boolean
        Private m_blnSettingText As Boolean
        Private m_blnEditing As Boolean
        Private m_decValue As Decimal?
        Private m_decMinValue As Decimal = Decimal.MinValue
        Private m_decMaxValue As Decimal = Decimal.MaxValue
        Private m_objFormat As NumberFormat
        Private m_objDisplayFormat As NumberDisplayFormat
        Private m_enmHAlign As AlignHorizontal = AlignHorizontal.Right
        Private m_objColorsField As InputColors

        Public Sub New()
            TextAlign = HorizontalAlignment.Right
        End Sub

        ''' <summary>The number, or Nothing when the field is empty.</summary>
        Public Property Value As Decimal?
            Get
                Return m_decValue
            End Get
            Set(ByVal value As Decimal?)
                SetValueCore(value, True)
            End Set
        End Property

        Public Property MaxValue As Decimal
            Get
                Return m_decMaxValue
            End Get
            Set(ByVal value As Decimal)
                m_decMaxValue = value
                If m_intInitDepth = 0 Then SetValueCore(m_decValue, True)
            End Set
        End Property

        Public Property MinValue As Decimal
            Get
                Return m_decMinValue
            End Get
            Set(ByVal value As Decimal)
                m_decMinValue = value
                If m_intInitDepth = 0 Then SetValueCore(m_decValue, True)
            End Set
        End Property

        ''' <summary>The pattern while the field is edited; it also fixes the digits that can be typed.</summary>
        Public Property Format As NumberFormat
            Get
                Return m_objFormat
            End Get
            Set(ByVal value As NumberFormat)
                m_objFormat = value
                If m_intInitDepth = 0 Then SetValueCore(m_decValue, True)
            End Set
        End Property

        ''' <summary>The pattern while the field does not have the focus.</summary>
        Public Property DisplayFormat As NumberDisplayFormat
            Get
                Return m_objDisplayFormat
            End Get
            Set(ByVal value As NumberDisplayFormat)
                m_objDisplayFormat = value
                If m_intInitDepth = 0 Then ShowValue()
            End Set
        End Property

        Public Property ClearAction As ClearAction = ClearAction.Reset
        Public Property DropDown As DropDown
        ''' <summary>Selects the whole text when the field gets the focus.</summary>
        Public Property HighlightText As Boolean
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

        ''' <summary>Text set by code is read as a number and shown again in the current pattern.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                If m_intInitDepth > 0 OrElse m_blnSettingText Then
                    MyBase.Text = value
                Else
                    SetValueCore(ParseText(value), True)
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

        Private ReadOnly Property EditFormat As NumberFormat
            Get
                If m_objFormat IsNot Nothing Then Return m_objFormat
                Return m_objDisplayFormat
            End Get
        End Property

        Private ReadOnly Property ShownFormat As NumberFormat
            Get
                If m_blnEditing OrElse m_objDisplayFormat Is Nothing Then Return m_objFormat
                Return m_objDisplayFormat
            End Get
        End Property

        ''' <summary>The value of a text; an empty text gives what ClearAction says.</summary>
        Private Function ParseText(ByVal strText As String) As Decimal?
            Dim objFormat As NumberFormat = If(EditFormat, New NumberFormat("", "", "", "-", "", "", ""))
            Dim decValue As Decimal? = objFormat.ParseValue(strText)
            If Not decValue.HasValue AndAlso If(strText, "").Trim() = "" AndAlso ClearAction = ClearAction.ClearNumber Then
                Return 0D
            End If
            Return decValue
        End Function

        ''' <summary>The value held within MinValue..MaxValue and rounded to the decimals of the Format.</summary>
        Private Function Fit(ByVal decValue As Decimal?) As Decimal?
            If Not decValue.HasValue Then Return Nothing
            Dim decFit As Decimal = decValue.Value
            If EditFormat IsNot Nothing AndAlso EditFormat.Pattern <> "" Then
                decFit = Math.Round(decFit, EditFormat.DecimalDigits, MidpointRounding.AwayFromZero)
            End If
            If decFit > m_decMaxValue Then decFit = m_decMaxValue
            If decFit < m_decMinValue Then decFit = m_decMinValue
            Return decFit
        End Function

        Private Sub SetValueCore(ByVal decValue As Decimal?, ByVal blnShow As Boolean)
            If m_intInitDepth = 0 Then decValue = Fit(decValue)
            Dim blnChanged As Boolean = Not Nullable.Equals(decValue, m_decValue)
            m_decValue = decValue
            If blnShow AndAlso m_intInitDepth = 0 Then ShowValue()
            If blnChanged AndAlso m_intInitDepth = 0 Then OnValueChanged(EventArgs.Empty)
        End Sub

        ''' <summary>Writes the value into the text in the pattern of the current state.</summary>
        Private Sub ShowValue()
            Dim objFormat As NumberFormat = ShownFormat
            Dim strText As String
            If objFormat Is Nothing Then
                strText = If(m_decValue.HasValue, m_decValue.Value.ToString(Globalization.CultureInfo.InvariantCulture), "")
            Else
                strText = objFormat.FormatValue(m_decValue)
            End If
            If strText = MyBase.Text Then Return
            m_blnSettingText = True
            Try
                MyBase.Text = strText
            Finally
                m_blnSettingText = False
            End Try
        End Sub

        Protected Overridable Sub OnValueChanged(ByVal e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        ''' <summary>Typed text changes the value at once; the text itself is reshown when the field is left.</summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If m_intInitDepth = 0 AndAlso Not m_blnSettingText Then
                Dim strText As String = MyBase.Text
                Dim decValue As Decimal? = ParseText(strText)
                If decValue.HasValue OrElse strText.Trim() = "" Then
                    SetValueCore(decValue, False)
                End If
            End If
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>Takes digits, a minus sign where MinValue is negative and a point where the Format has decimals, within the digits of the Format and the range.</summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) Then
                Dim ch As Char = e.KeyChar
                If [ReadOnly] Then
                    e.Handled = True
                ElseIf Not (Char.IsDigit(ch) AndAlso AscW(ch) < &H80) AndAlso Not (ch = "-"c AndAlso m_decMinValue < 0D) _
                       AndAlso Not (ch = "."c AndAlso EditFormat IsNot Nothing AndAlso EditFormat.DecimalDigits > 0) Then
                    e.Handled = True
                Else
                    Dim strNew As String = MyBase.Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, ch)
                    If Not FitsDigits(strNew) OrElse Not FitsRange(ParseText(strNew)) Then e.Handled = True
                End If
            End If
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>False when a typed value is already past the limit it moves away from (above a positive MaxValue, below a negative MinValue).</summary>
        Private Function FitsRange(ByVal decValue As Decimal?) As Boolean
            If Not decValue.HasValue Then Return True
            If decValue.Value > 0D AndAlso decValue.Value > m_decMaxValue Then Return False
            If decValue.Value < 0D AndAlso decValue.Value < m_decMinValue Then Return False
            Return True
        End Function

        Private Function FitsDigits(ByVal strText As String) As Boolean
            Dim strBare As String = strText.Replace(",", "").Trim()
            If strBare.LastIndexOf("-"c) > 0 OrElse strBare.Count(Function(c) c = "."c) > 1 Then Return False
            If EditFormat Is Nothing OrElse EditFormat.Pattern = "" Then Return True
            Dim strDigits As String = strBare.TrimStart("-"c)
            Dim intPoint As Integer = strDigits.IndexOf("."c)
            Dim strInt As String = If(intPoint < 0, strDigits, strDigits.Substring(0, intPoint))
            Dim strDec As String = If(intPoint < 0, "", strDigits.Substring(intPoint + 1))
            Return strInt.TrimStart("0"c).Length <= EditFormat.IntegerDigits AndAlso strDec.Length <= EditFormat.DecimalDigits
        End Function

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            m_blnEditing = True
            MyBase.OnEnter(e)
            ShowValue()
            If HighlightText Then
                SelectAll()
                m_blnSelectOnClick = True
            End If
        End Sub

        ''' <summary>Leaving holds the value within its range and shows it in DisplayFormat.</summary>
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            m_blnEditing = False
            SetValueCore(m_decValue, True)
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
                m_decValue = Fit(m_decValue)
                ShowValue()
                m_objColors.Apply()
            End If
        End Sub
    End Class

End Namespace
