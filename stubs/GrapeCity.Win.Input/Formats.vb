' Stand-in for the format objects of GrapeCity.Win.Input (InputMan): NumberFormat,
' NumberDisplayFormat, DateFormat, DateDisplayFormat, MaskFormat and DropDown. Each format
' turns a value into the text a control shows and the typed text back into a value.

Imports System.Globalization

Namespace Global.GrapeCity.Win.Input

    ''' <summary>
    ''' Pattern of a Number control while it is edited ("###,###,##0.000": '#' an optional
    ''' digit, '0' a shown digit, ',' grouping, '.' the decimal point). The pattern also fixes
    ''' how many integer and decimal digits can be typed.
    ''' </summary>
    Public Class NumberFormat
        Implements IDisposable

        Private ReadOnly m_strPattern As String
        Private ReadOnly m_strPositivePrefix As String
        Private ReadOnly m_strPositiveSuffix As String
        Private ReadOnly m_strNegativePrefix As String
        Private ReadOnly m_strNegativeSuffix As String
        Private ReadOnly m_strZeroText As String
        Private ReadOnly m_strNullText As String

        Public Sub New(ByVal pattern As String, ByVal positivePrefix As String, ByVal positiveSuffix As String, _
                       ByVal negativePrefix As String, ByVal negativeSuffix As String, _
                       ByVal zeroText As String, ByVal nullText As String)
            m_strPattern = If(pattern, "")
            m_strPositivePrefix = If(positivePrefix, "")
            m_strPositiveSuffix = If(positiveSuffix, "")
            m_strNegativePrefix = If(negativePrefix, "")
            m_strNegativeSuffix = If(negativeSuffix, "")
            m_strZeroText = If(zeroText, "")
            m_strNullText = If(nullText, "")
        End Sub

        Friend ReadOnly Property Pattern As String
            Get
                Return m_strPattern
            End Get
        End Property

        ''' <summary>Digits the pattern gives before the decimal point.</summary>
        Friend ReadOnly Property IntegerDigits As Integer
            Get
                Dim intPoint As Integer = m_strPattern.IndexOf("."c)
                Dim strInt As String = If(intPoint < 0, m_strPattern, m_strPattern.Substring(0, intPoint))
                Return strInt.Count(Function(c) c = "#"c OrElse c = "0"c)
            End Get
        End Property

        ''' <summary>Digits the pattern gives after the decimal point.</summary>
        Friend ReadOnly Property DecimalDigits As Integer
            Get
                Dim intPoint As Integer = m_strPattern.IndexOf("."c)
                If intPoint < 0 Then Return 0
                Return m_strPattern.Substring(intPoint + 1).Count(Function(c) c = "#"c OrElse c = "0"c)
            End Get
        End Property

        ''' <summary>The text of a value; Nothing gives the null text.</summary>
        Friend Function FormatValue(ByVal value As Decimal?) As String
            If Not value.HasValue Then Return m_strNullText
            If value.Value = 0D AndAlso m_strZeroText <> "" Then Return m_strZeroText
            Dim strPattern As String = If(m_strPattern = "", "0.############", m_strPattern)
            Dim strDigits As String = Math.Abs(value.Value).ToString(strPattern, CultureInfo.InvariantCulture)
            If value.Value < 0D AndAlso strDigits.Any(Function(c) c >= "1"c AndAlso c <= "9"c) Then
                Return m_strNegativePrefix & strDigits & m_strNegativeSuffix
            End If
            Return m_strPositivePrefix & strDigits & m_strPositiveSuffix
        End Function

        ''' <summary>The value of a shown or typed text; Nothing when it holds no number.</summary>
        Friend Function ParseValue(ByVal text As String) As Decimal?
            Dim strText As String = If(text, "").Trim()
            If strText = "" OrElse (m_strNullText <> "" AndAlso strText = m_strNullText) Then Return Nothing
            If m_strZeroText <> "" AndAlso strText = m_strZeroText Then Return 0D
            Dim blnNegative As Boolean = False
            If m_strNegativePrefix <> "" AndAlso strText.StartsWith(m_strNegativePrefix) Then
                blnNegative = True
                strText = strText.Substring(m_strNegativePrefix.Length)
            ElseIf m_strPositivePrefix <> "" AndAlso strText.StartsWith(m_strPositivePrefix) Then
                strText = strText.Substring(m_strPositivePrefix.Length)
            End If
            If m_strNegativeSuffix <> "" AndAlso strText.EndsWith(m_strNegativeSuffix) Then
                blnNegative = True
                strText = strText.Substring(0, strText.Length - m_strNegativeSuffix.Length)
            ElseIf m_strPositiveSuffix <> "" AndAlso strText.EndsWith(m_strPositiveSuffix) Then
                strText = strText.Substring(0, strText.Length - m_strPositiveSuffix.Length)
            End If
            If strText.StartsWith("-") Then
                blnNegative = Not blnNegative
                strText = strText.Substring(1)
            End If
            strText = strText.Replace(",", "").Trim()
            If strText = "" OrElse strText = "." Then Return If(blnNegative, 0D, CType(Nothing, Decimal?))
            Dim decValue As Decimal
            If Not Decimal.TryParse(strText, NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, decValue) Then
                Return Nothing
            End If
            Return If(blnNegative, -decValue, decValue)
        End Function

        ''' <summary>A format holds no resources: it stays usable after Dispose, as the callers use it.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            GC.SuppressFinalize(Me)
        End Sub
    End Class

    ''' <summary>Pattern of a Number control while it does not have the focus.</summary>
    Public Class NumberDisplayFormat
        Inherits NumberFormat

        Public Sub New(ByVal pattern As String, ByVal positivePrefix As String, ByVal positiveSuffix As String, _
                       ByVal negativePrefix As String, ByVal negativeSuffix As String, _
                       ByVal zeroText As String, ByVal nullText As String)
            MyBase.New(pattern, positivePrefix, positiveSuffix, negativePrefix, negativeSuffix, zeroText, nullText)
        End Sub
    End Class

    ''' <summary>
    ''' Pattern of a date control while it is edited ("yyyy/MM/dd", "HH:mm"), with text shown
    ''' before and after the date.
    ''' </summary>
    Public Class DateFormat
        Private ReadOnly m_strPattern As String
        Private ReadOnly m_strPrefix As String
        Private ReadOnly m_strSuffix As String

        Public Sub New(ByVal pattern As String, ByVal prefix As String, ByVal suffix As String)
            m_strPattern = If(String.IsNullOrEmpty(pattern), "yyyy/MM/dd", pattern)
            m_strPrefix = If(prefix, "")
            m_strSuffix = If(suffix, "")
        End Sub

        Friend ReadOnly Property Pattern As String
            Get
                Return m_strPattern
            End Get
        End Property

        ''' <summary>True when the pattern shows a year, a month or a day.</summary>
        Friend ReadOnly Property HasDate As Boolean
            Get
                Return m_strPattern.IndexOfAny("yMd".ToCharArray()) >= 0
            End Get
        End Property

        ''' <summary>The characters besides digits that the pattern shows (separators).</summary>
        Friend ReadOnly Property Separators As String
            Get
                Return New String(m_strPattern.Where(Function(c) Not Char.IsLetter(c)).Distinct().ToArray())
            End Get
        End Property

        Friend Function FormatValue(ByVal value As DateTimeEx) As String
            If value Is Nothing Then Return ""
            Return m_strPrefix & value.ToString(m_strPattern) & m_strSuffix
        End Function

        ''' <summary>
        ''' The date of a typed text: the pattern itself, its digits alone ("20240105",
        ''' "0930"), or one-digit parts ("2024/1/5"). Parts the pattern lacks come from
        ''' datBase (the date of a time-only pattern). Nothing when the text is no date.
        ''' </summary>
        Friend Function ParseValue(ByVal text As String, ByVal datBase As Date) As DateTimeEx
            Dim strText As String = If(text, "").Trim()
            If m_strPrefix <> "" AndAlso strText.StartsWith(m_strPrefix) Then strText = strText.Substring(m_strPrefix.Length)
            If m_strSuffix <> "" AndAlso strText.EndsWith(m_strSuffix) Then strText = strText.Substring(0, strText.Length - m_strSuffix.Length)
            strText = strText.Trim()
            If strText = "" Then Return Nothing
            Dim strDigitsOnly As String = New String(m_strPattern.Where(Function(c) Char.IsLetter(c)).ToArray())
            Dim strShort As String = m_strPattern.Replace("MM", "M").Replace("dd", "d").Replace("HH", "H").Replace("mm", "m")
            Dim datValue As Date
            For Each strTry As String In New String() {m_strPattern, strDigitsOnly, strShort}
                If Date.TryParseExact(strText, strTry, CultureInfo.InvariantCulture, DateTimeStyles.None, datValue) Then
                    If Not HasDate Then
                        datValue = datBase.Date.Add(datValue.TimeOfDay)
                    End If
                    Return New DateTimeEx(datValue)
                End If
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>Pattern of a date control while it does not have the focus.</summary>
    Public Class DateDisplayFormat
        Inherits DateFormat

        Public Sub New(ByVal pattern As String, ByVal prefix As String, ByVal suffix As String)
            MyBase.New(pattern, prefix, suffix)
        End Sub
    End Class

    ''' <summary>
    ''' Pattern of a Mask control: "\D" a digit, "\C" any one character that may be left out,
    ''' "{n}" repeats the position before it n times, "\x" is the literal x, and every other
    ''' character is a literal ("\D{3}-\D{4}"). Text before and after goes round the pattern.
    ''' </summary>
    Public Class MaskFormat
        Private ReadOnly m_strPattern As String
        Private ReadOnly m_strPrefix As String
        Private ReadOnly m_strSuffix As String

        Public Sub New(ByVal pattern As String, ByVal prefix As String, ByVal suffix As String)
            m_strPattern = If(pattern, "")
            m_strPrefix = If(prefix, "")
            m_strSuffix = If(suffix, "")
        End Sub

        Friend ReadOnly Property Pattern As String
            Get
                Return m_strPattern
            End Get
        End Property

        ''' <summary>
        ''' The pattern written as a System.Windows.Forms.MaskedTextBox mask ("" for none):
        ''' "\D" gives '0' (digit), "\C" gives 'C' (optional character), literals are escaped.
        ''' </summary>
        Friend Function ToMaskedTextBoxMask() As String
            If m_strPattern = "" Then Return ""
            Dim sb As New System.Text.StringBuilder
            For Each ch As Char In m_strPrefix
                sb.Append("\"c).Append(ch)
            Next
            Dim strLast As String = ""
            Dim i As Integer = 0
            While i < m_strPattern.Length
                Dim ch As Char = m_strPattern(i)
                If ch = "\"c AndAlso i + 1 < m_strPattern.Length Then
                    Dim chNext As Char = m_strPattern(i + 1)
                    Select Case chNext
                        Case "D"c : strLast = "0"
                        Case "C"c : strLast = "C"
                        Case Else : strLast = "\" & chNext
                    End Select
                    sb.Append(strLast)
                    i += 2
                ElseIf ch = "{"c AndAlso m_strPattern.IndexOf("}"c, i) > i AndAlso strLast <> "" Then
                    Dim intEnd As Integer = m_strPattern.IndexOf("}"c, i)
                    Dim intCount As Integer
                    If Integer.TryParse(m_strPattern.Substring(i + 1, intEnd - i - 1), intCount) Then
                        For n As Integer = 2 To intCount
                            sb.Append(strLast)
                        Next
                    End If
                    i = intEnd + 1
                Else
                    strLast = "\" & ch
                    sb.Append(strLast)
                    i += 1
                End If
            End While
            For Each ch As Char In m_strSuffix
                sb.Append("\"c).Append(ch)
            Next
            Return sb.ToString()
        End Function
    End Class

    ''' <summary>
    ''' The drop-down button of a Number or date control: its side, whether the drop-down
    ''' may open, when the button shows and its flat style.
    ''' </summary>
    Public Class DropDown
        Public Sub New(ByVal position As ButtonPosition, ByVal allowDrop As Boolean, _
                       ByVal visible As Visibility, ByVal flatStyle As System.Windows.Forms.FlatStyle)
            Me.Position = position
            Me.AllowDrop = allowDrop
            Me.Visible = visible
            Me.FlatStyle = flatStyle
        End Sub

        Friend Property Position As ButtonPosition
        Friend Property AllowDrop As Boolean
        Friend Property Visible As Visibility
        Friend Property FlatStyle As System.Windows.Forms.FlatStyle
    End Class

End Namespace
