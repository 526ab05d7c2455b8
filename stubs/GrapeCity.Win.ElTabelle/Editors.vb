' Stand-in for GrapeCity.Win.ElTabelle.Editors: the cell editors a Cell, Column or Row
' carries. Each one decides how a cell's value is shown (Display), how typed text becomes a
' value (Parse) and which characters may be typed. An editor is shared by every cell it is
' assigned to and stays usable after Dispose, as the callers build them in Using blocks.

Imports System.Globalization
Imports System.Text

Namespace Global.GrapeCity.Win.ElTabelle.Editors

    ''' <summary>Base of the cell editors.</summary>
    Public MustInherit Class CellEditor
        Implements IDisposable

        ''' <summary>The text a cell with this editor shows for a value.</summary>
        Friend MustOverride Function Display(ByVal value As Object) As String

        ''' <summary>The text put into the edit box when editing starts.</summary>
        Friend Overridable Function EditText(ByVal value As Object) As String
            Return Display(value)
        End Function

        ''' <summary>The value stored for an entered text.</summary>
        Friend MustOverride Function Parse(ByVal text As String) As Object

        ''' <summary>The value stored when a value is assigned to a cell with this editor.</summary>
        Friend Overridable Function Normalize(ByVal value As Object) As Object
            Return value
        End Function

        ''' <summary>Whether a typed character is taken (ch is already adjusted by Adjust).</summary>
        Friend Overridable Function Accepts(ByVal ch As Char) As Boolean
            Return True
        End Function

        Friend Overridable Function Adjust(ByVal ch As Char) As Char
            Return ch
        End Function

        ''' <summary>The longest part of an edited text that the editor's length limit lets through.</summary>
        Friend Overridable Function Fit(ByVal text As String) As String
            Return text
        End Function

        ''' <summary>False for editors that only show their cell (LabelEditor).</summary>
        Friend Overridable ReadOnly Property CanEdit() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>Editors hold no unmanaged state: disposing one leaves it usable by its cells.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Friend Shared Function IsEmpty(ByVal value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is DBNull OrElse (TypeOf value Is String AndAlso CStr(value) = "")
        End Function
    End Class

#Region " Text "

    ''' <summary>
    ''' Free text. MaxLength limits the length, counted in Shift-JIS bytes when LengthAsByte is
    ''' on; Format lists the character classes that may be typed: "9" digits, "#" digits and
    ''' number signs (+ - , . ( )), "A" upper-case letters, "a" lower-case letters, "@"
    ''' half-width symbols, "K" half-width katakana; "" takes everything.
    ''' </summary>
    Public Class TextEditor
        Inherits CellEditor
        Private m_intMaxLength As Integer = 0
        Private m_strFormat As String = ""
        ''' <summary>Most characters (or bytes) the text may have; 0 for no limit.</summary>
        Public Property MaxLength() As Integer
            Get
                Return m_intMaxLength
            End Get
            Set(ByVal value As Integer)
                m_intMaxLength = Math.Max(value, 0)
            End Set
        End Property

        Public Property LengthAsByte As Boolean

        Public Property Format() As String
            Get
                Return m_strFormat
            End Get
            Set(ByVal value As String)
                m_strFormat = If(value, "")
            End Set
        End Property

        Public Property MultiLine As Boolean
        Public Property WordWrap As Boolean = True

        Friend Overrides Function Display(ByVal value As Object) As String
            If IsEmpty(value) Then Return ""
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function

        Friend Overrides Function Parse(ByVal text As String) As Object
            Return If(text, "")
        End Function

        Friend Overrides Function Accepts(ByVal ch As Char) As Boolean
            Return CharClass.IsAllowed(ch, m_strFormat)
        End Function

        Friend Overrides Function Adjust(ByVal ch As Char) As Char
            Return CharClass.Adjust(ch, m_strFormat)
        End Function

        Friend Overrides Function Fit(ByVal text As String) As String
            Return CharClass.CutToLength(text, m_intMaxLength, LengthAsByte)
        End Function
    End Class

    ''' <summary>Read-only text; UseAmpersand shows "&amp;x" as an underlined mnemonic, so a lone "&amp;" is not shown.</summary>
    Public Class LabelEditor
        Inherits CellEditor
        Public Property WordWrap As Boolean = True
        Public Property UseAmpersand As Boolean = True

        Friend Overrides Function Display(ByVal value As Object) As String
            If IsEmpty(value) Then Return ""
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>The text as drawn: with UseAmpersand the mnemonic marks are dropped ("&amp;&amp;" shows one "&amp;").</summary>
        Friend Function Shown(ByVal text As String) As String
            If Not UseAmpersand Then Return text
            Return text.Replace("&&", ChrW(1)).Replace("&", "").Replace(ChrW(1), "&")
        End Function

        Friend Overrides Function Parse(ByVal text As String) As Object
            Return If(text, "")
        End Function

        Friend Overrides ReadOnly Property CanEdit() As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    ''' <summary>A check box: the value is True or False.</summary>
    Public Class CheckBoxEditor
        Inherits CellEditor
        Friend Overrides Function Display(ByVal value As Object) As String
            Return If(ToBool(value), "True", "False")
        End Function

        Friend Overrides Function Parse(ByVal text As String) As Object
            Return ToBool(text)
        End Function

        Friend Overrides Function Normalize(ByVal value As Object) As Object
            Return ToBool(value)
        End Function

        Friend Shared Function ToBool(ByVal value As Object) As Boolean
            If IsEmpty(value) Then Return False
            If TypeOf value Is Boolean Then Return CBool(value)
            Dim strText As String = Convert.ToString(value, CultureInfo.InvariantCulture).Trim
            Dim dblValue As Double
            If Double.TryParse(strText, NumberStyles.Any, CultureInfo.InvariantCulture, dblValue) Then Return dblValue <> 0
            Return String.Equals(strText, "True", StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

#End Region

#Region " Number "

    ''' <summary>
    ''' How a number is written: a .NET pattern for its digits ("#,##0.00") with a prefix and
    ''' suffix for positive and for negative numbers, the text of zero ("" keeps the pattern)
    ''' and the text of an empty cell.
    ''' </summary>
    Public Class NumberFormat
        Private ReadOnly m_strPattern As String
        Friend ReadOnly Property PositivePrefix As String
        Friend ReadOnly Property PositiveSuffix As String
        Friend ReadOnly Property NegativePrefix As String
        Friend ReadOnly Property NegativeSuffix As String
        Friend ReadOnly Property ZeroText As String
        Friend ReadOnly Property NullText As String

        Public Sub New(ByVal pattern As String)
            Me.New(pattern, "", "", "-", "", "", "")
        End Sub

        Public Sub New(ByVal pattern As String, ByVal positivePrefix As String, ByVal positiveSuffix As String, ByVal negativePrefix As String)
            Me.New(pattern, positivePrefix, positiveSuffix, negativePrefix, "", "", "")
        End Sub

        Public Sub New(ByVal pattern As String, ByVal positivePrefix As String, ByVal positiveSuffix As String, _
                       ByVal negativePrefix As String, ByVal negativeSuffix As String, ByVal zeroText As String, ByVal nullText As String)
            m_strPattern = If(String.IsNullOrEmpty(pattern), "0.##########", pattern)
            Me.PositivePrefix = If(positivePrefix, "")
            Me.PositiveSuffix = If(positiveSuffix, "")
            Me.NegativePrefix = If(negativePrefix, "")
            Me.NegativeSuffix = If(negativeSuffix, "")
            Me.ZeroText = If(zeroText, "")
            Me.NullText = If(nullText, "")
        End Sub

        Public ReadOnly Property Pattern() As String
            Get
                Return m_strPattern
            End Get
        End Property

        ''' <summary>Digits after the decimal point the pattern writes.</summary>
        Public ReadOnly Property DecimalDigits() As Integer
            Get
                Dim intDot As Integer = m_strPattern.IndexOf("."c)
                If intDot < 0 Then Return 0
                Return m_strPattern.Substring(intDot + 1).Count(Function(ch) ch = "0"c OrElse ch = "#"c)
            End Get
        End Property

        ''' <summary>Digits before the decimal point the pattern has room for.</summary>
        Public ReadOnly Property IntegerDigits() As Integer
            Get
                Dim intDot As Integer = m_strPattern.IndexOf("."c)
                Dim strInt As String = If(intDot < 0, m_strPattern, m_strPattern.Substring(0, intDot))
                Return strInt.Count(Function(ch) ch = "0"c OrElse ch = "#"c)
            End Get
        End Property

        Friend Function Write(ByVal value As Object) As String
            If CellEditor.IsEmpty(value) Then Return NullText
            Dim decValue As Decimal
            If Not NumberEditor.TryToDecimal(value, decValue) Then Return Convert.ToString(value, CultureInfo.CurrentCulture)
            If decValue = 0D AndAlso ZeroText <> "" Then Return ZeroText
            Dim strDigits As String = Math.Abs(decValue).ToString(m_strPattern, CultureInfo.CurrentCulture)
            If decValue < 0D Then Return NegativePrefix & strDigits & NegativeSuffix
            Return PositivePrefix & strDigits & PositiveSuffix
        End Function

        Friend Function Read(ByVal text As String) As Object
            Dim strText As String = If(text, "").Trim
            If strText = "" OrElse strText = NullText Then Return Nothing
            If ZeroText <> "" AndAlso strText = ZeroText Then Return 0D
            Dim blnNegative As Boolean = False
            If NegativePrefix <> "" AndAlso strText.StartsWith(NegativePrefix) Then
                blnNegative = True
                strText = strText.Substring(NegativePrefix.Length)
            ElseIf PositivePrefix <> "" AndAlso strText.StartsWith(PositivePrefix) Then
                strText = strText.Substring(PositivePrefix.Length)
            End If
            If NegativeSuffix <> "" AndAlso strText.EndsWith(NegativeSuffix) Then
                blnNegative = True
                strText = strText.Substring(0, strText.Length - NegativeSuffix.Length)
            ElseIf PositiveSuffix <> "" AndAlso strText.EndsWith(PositiveSuffix) Then
                strText = strText.Substring(0, strText.Length - PositiveSuffix.Length)
            End If
            strText = strText.Replace(",", "").Trim
            If strText.StartsWith("-") Then
                blnNegative = Not blnNegative
                strText = strText.Substring(1)
            End If
            Dim decValue As Decimal
            If Not Decimal.TryParse(strText, NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, decValue) Then Return Nothing
            Return If(blnNegative, -decValue, decValue)
        End Function
    End Class

    ''' <summary>A number between MinValue and MaxValue, written and read through Format and shown through DisplayFormat.</summary>
    Public Class NumberEditor
        Inherits CellEditor
        Private m_objFormat As New NumberFormat("#,##0")
        Private m_objDisplayFormat As New NumberFormat("#,##0")

        Public Property Format() As NumberFormat
            Get
                Return m_objFormat
            End Get
            Set(ByVal value As NumberFormat)
                m_objFormat = If(value, New NumberFormat("#,##0"))
            End Set
        End Property

        Public Property DisplayFormat() As NumberFormat
            Get
                Return m_objDisplayFormat
            End Get
            Set(ByVal value As NumberFormat)
                m_objDisplayFormat = If(value, m_objFormat)
            End Set
        End Property

        Public Property MaxValue As Decimal = 999999999D
        Public Property MinValue As Decimal = -999999999D

        Friend Overrides Function Display(ByVal value As Object) As String
            Return m_objDisplayFormat.Write(value)
        End Function

        ''' <summary>Editing starts from the plain number (no grouping), as typed.</summary>
        Friend Overrides Function EditText(ByVal value As Object) As String
            Dim decValue As Decimal
            If IsEmpty(value) OrElse Not TryToDecimal(value, decValue) Then Return ""
            Return decValue.ToString("0." & New String("#"c, Math.Max(m_objFormat.DecimalDigits, 1)), CultureInfo.InvariantCulture).TrimEnd("."c)
        End Function

        Friend Overrides Function Parse(ByVal text As String) As Object
            Dim objValue As Object = m_objFormat.Read(text)
            If objValue Is Nothing Then objValue = m_objDisplayFormat.Read(text)
            Return Normalize(objValue)
        End Function

        ''' <summary>A number kept as Decimal, rounded to the format's decimals and held within MinValue..MaxValue.</summary>
        Friend Overrides Function Normalize(ByVal value As Object) As Object
            If IsEmpty(value) Then Return Nothing
            Dim decValue As Decimal
            If Not TryToDecimal(value, decValue) Then Return Nothing
            decValue = Math.Round(decValue, m_objFormat.DecimalDigits, MidpointRounding.AwayFromZero)
            If decValue > MaxValue Then decValue = MaxValue
            If decValue < MinValue Then decValue = MinValue
            Return decValue
        End Function

        Friend Overrides Function Accepts(ByVal ch As Char) As Boolean
            If Char.IsDigit(ch) AndAlso AscW(ch) < &H80 Then Return True
            If ch = "."c Then Return m_objFormat.DecimalDigits > 0
            If ch = "-"c Then Return MinValue < 0D
            Return ch = ","c
        End Function

        ''' <summary>Cuts the integer part to the digits the format has room for.</summary>
        Friend Overrides Function Fit(ByVal text As String) As String
            Dim intRoom As Integer = m_objFormat.IntegerDigits
            If intRoom <= 0 Then Return text
            Dim intDigits As Integer = 0
            Dim sbText As New StringBuilder
            Dim blnDecimals As Boolean = False
            For Each ch As Char In text
                If ch = "."c Then blnDecimals = True
                If Char.IsDigit(ch) AndAlso Not blnDecimals Then
                    intDigits += 1
                    If intDigits > intRoom Then Continue For
                End If
                sbText.Append(ch)
            Next
            Return sbText.ToString
        End Function

        Friend Shared Function TryToDecimal(ByVal value As Object, ByRef decValue As Decimal) As Boolean
            If IsEmpty(value) Then Return False
            If TypeOf value Is String Then
                Dim strText As String = CStr(value).Replace(",", "").Trim
                Return Decimal.TryParse(strText, NumberStyles.Number, CultureInfo.InvariantCulture, decValue) _
                    OrElse Decimal.TryParse(strText, NumberStyles.Any, CultureInfo.CurrentCulture, decValue)
            End If
            Try
                decValue = Convert.ToDecimal(value, CultureInfo.InvariantCulture)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

#End Region

#Region " Mask "

    ''' <summary>
    ''' An input mask: "\D" is a digit position, "\A" a letter, "\W" a letter or digit, "\C" a
    ''' position shown with the prompt character and never typed into; "{n}" repeats the
    ''' position before it; any other character (or "\x") is a literal.
    ''' </summary>
    Public Class MaskFormat
        Private ReadOnly m_strPattern As String
        Private ReadOnly m_strPrefix As String
        Private ReadOnly m_strSuffix As String
        Friend ReadOnly Slots As New List(Of String)

        Public Sub New(ByVal pattern As String, ByVal prefix As String)
            Me.New(pattern, prefix, "")
        End Sub

        Public Sub New(ByVal pattern As String, ByVal prefix As String, ByVal suffix As String)
            m_strPattern = If(pattern, "")
            m_strPrefix = If(prefix, "")
            m_strSuffix = If(suffix, "")
            ' Each slot is "D", "A", "W" (input), "C" (prompt only) or "=x" (literal x).
            Dim i As Integer = 0
            While i < m_strPattern.Length
                Dim strSlot As String
                If m_strPattern(i) = "\"c AndAlso i + 1 < m_strPattern.Length Then
                    Dim ch As Char = m_strPattern(i + 1)
                    strSlot = If("DAWC".IndexOf(ch) >= 0, ch.ToString, "=" & ch)
                    i += 2
                Else
                    strSlot = "=" & m_strPattern(i)
                    i += 1
                End If
                Dim intRepeat As Integer = 1
                If i < m_strPattern.Length AndAlso m_strPattern(i) = "{"c Then
                    Dim intClose As Integer = m_strPattern.IndexOf("}"c, i)
                    If intClose > i AndAlso Integer.TryParse(m_strPattern.Substring(i + 1, intClose - i - 1), intRepeat) Then
                        i = intClose + 1
                    Else
                        intRepeat = 1
                    End If
                End If
                For j As Integer = 1 To intRepeat
                    Slots.Add(strSlot)
                Next
            End While
        End Sub

        Public ReadOnly Property Pattern() As String
            Get
                Return m_strPattern
            End Get
        End Property

        Friend ReadOnly Property Prefix() As String
            Get
                Return m_strPrefix
            End Get
        End Property

        Friend ReadOnly Property Suffix() As String
            Get
                Return m_strSuffix
            End Get
        End Property

        Friend Shared Function SlotTakes(ByVal strSlot As String, ByVal ch As Char) As Boolean
            Select Case strSlot
                Case "D" : Return ch >= "0"c AndAlso ch <= "9"c
                Case "A" : Return Char.IsLetter(ch)
                Case "W" : Return Char.IsLetterOrDigit(ch)
            End Select
            Return False
        End Function
    End Class

    Public Enum HighlightText
        None = 0
        Normal = 1
        OnWhenPromptChar = 2
    End Enum

    ''' <summary>
    ''' Masked input. The value is the characters typed into the input positions ("1234567"
    ''' for "\D{3}-\D{4}"), Nothing while none is; the text is the whole mask with literals and
    ''' the prompt character in the empty positions ("123-4567", "___-____").
    ''' </summary>
    Public Class MaskEditor
        Inherits CellEditor
        Private m_objFormat As New MaskFormat("", "")

        Public Property Format() As MaskFormat
            Get
                Return m_objFormat
            End Get
            Set(ByVal value As MaskFormat)
                m_objFormat = If(value, New MaskFormat("", ""))
            End Set
        End Property

        Public Property HighlightText As HighlightText = HighlightText.None
        Public Property PromptChar As Char = "_"c

        Friend Overrides Function Display(ByVal value As Object) As String
            If m_objFormat.Slots.Count = 0 Then Return If(IsEmpty(value), "", CStr(value))
            Dim strInput As String = If(IsEmpty(value), "", Convert.ToString(value, CultureInfo.InvariantCulture))
            Dim intNext As Integer = 0
            Dim sbText As New StringBuilder(m_objFormat.Prefix)
            For Each strSlot As String In m_objFormat.Slots
                If strSlot.StartsWith("=") Then
                    sbText.Append(strSlot.Substring(1))
                ElseIf strSlot = "C" Then
                    sbText.Append(PromptChar)
                Else
                    Dim chFill As Char = PromptChar
                    While intNext < strInput.Length
                        Dim ch As Char = strInput(intNext)
                        intNext += 1
                        If MaskFormat.SlotTakes(strSlot, ch) Then
                            chFill = ch
                            Exit While
                        ElseIf ch = PromptChar Then
                            Exit While
                        End If
                    End While
                    sbText.Append(chFill)
                End If
            Next
            Return sbText.Append(m_objFormat.Suffix).ToString
        End Function

        ''' <summary>The value of a text: its characters that fit the input positions, taken in order (literals and prompts are passed over).</summary>
        Friend Overrides Function Parse(ByVal text As String) As Object
            Dim strText As String = If(text, "")
            If Format.Slots.Count = 0 Then Return If(strText = "", Nothing, strText)
            If Format.Prefix <> "" AndAlso strText.StartsWith(Format.Prefix) Then strText = strText.Substring(Format.Prefix.Length)
            Dim sbValue As New StringBuilder
            Dim intNext As Integer = 0
            For Each strSlot As String In Format.Slots
                If strSlot.StartsWith("=") OrElse strSlot = "C" Then Continue For
                While intNext < strText.Length
                    Dim ch As Char = strText(intNext)
                    intNext += 1
                    If MaskFormat.SlotTakes(strSlot, ch) Then
                        sbValue.Append(ch)
                        Exit While
                    End If
                End While
            Next
            Return If(sbValue.Length = 0, Nothing, sbValue.ToString)
        End Function

        Friend Overrides Function Normalize(ByVal value As Object) As Object
            If IsEmpty(value) Then Return Nothing
            Return Parse(Convert.ToString(value, CultureInfo.InvariantCulture))
        End Function

        Friend Overrides Function Accepts(ByVal ch As Char) As Boolean
            If m_objFormat.Slots.Count = 0 Then Return True
            For Each strSlot As String In m_objFormat.Slots
                If MaskFormat.SlotTakes(strSlot, ch) OrElse strSlot = "=" & ch Then Return True
            Next
            Return ch = PromptChar
        End Function
    End Class

#End Region

#Region " Date "

    Public Class DateFormat
        Private ReadOnly m_strPattern As String

        Public Sub New(ByVal pattern As String)
            m_strPattern = If(String.IsNullOrEmpty(pattern), "yyyy/MM/dd", pattern)
        End Sub

        Public ReadOnly Property Pattern() As String
            Get
                Return m_strPattern
            End Get
        End Property
    End Class

    Public Class DateDisplayFormat
        Inherits DateFormat
        Public Sub New(ByVal pattern As String)
            MyBase.New(pattern)
        End Sub
    End Class

    Public Enum Visibility
        Never = 0
        Always = 1
        Automatic = 2
    End Enum

    ''' <summary>A date: written and read with Format ("yyyy/MM/dd"), shown with DisplayFormat.</summary>
    Public Class DateEditor
        Inherits CellEditor
        Private m_objFormat As New DateFormat("yyyy/MM/dd")
        Private m_objDisplayFormat As New DateDisplayFormat("yyyy/MM/dd")

        Public Property Format() As DateFormat
            Get
                Return m_objFormat
            End Get
            Set(ByVal value As DateFormat)
                m_objFormat = If(value, New DateFormat("yyyy/MM/dd"))
            End Set
        End Property

        Public Property DisplayFormat() As DateDisplayFormat
            Get
                Return m_objDisplayFormat
            End Get
            Set(ByVal value As DateDisplayFormat)
                m_objDisplayFormat = If(value, New DateDisplayFormat(m_objFormat.Pattern))
            End Set
        End Property

        ''' <summary>Whether a calendar drop-down is offered; this stand-in edits dates as text only.</summary>
        Public Property ShowDropDown As Visibility = Visibility.Never

        Friend Overrides Function Display(ByVal value As Object) As String
            Dim objDate As Object = Normalize(value)
            If objDate Is Nothing Then Return ""
            Return CDate(objDate).ToString(m_objDisplayFormat.Pattern, CultureInfo.InvariantCulture)
        End Function

        Friend Overrides Function EditText(ByVal value As Object) As String
            Dim objDate As Object = Normalize(value)
            If objDate Is Nothing Then Return ""
            Return CDate(objDate).ToString(m_objFormat.Pattern, CultureInfo.InvariantCulture)
        End Function

        Friend Overrides Function Parse(ByVal text As String) As Object
            Return Normalize(text)
        End Function

        Friend Overrides Function Normalize(ByVal value As Object) As Object
            If IsEmpty(value) Then Return Nothing
            If TypeOf value Is Date Then Return value
            Dim strText As String = Convert.ToString(value, CultureInfo.InvariantCulture).Trim
            Dim datValue As Date
            If Date.TryParseExact(strText, New String() {m_objFormat.Pattern, m_objDisplayFormat.Pattern, "yyyyMMdd"}, _
                                  CultureInfo.InvariantCulture, DateTimeStyles.None, datValue) _
               OrElse Date.TryParse(strText, CultureInfo.CurrentCulture, DateTimeStyles.None, datValue) Then
                Return datValue
            End If
            Return Nothing
        End Function

        Friend Overrides Function Accepts(ByVal ch As Char) As Boolean
            Return (ch >= "0"c AndAlso ch <= "9"c) OrElse "/-:. ".IndexOf(ch) >= 0
        End Function
    End Class

#End Region

#Region " Combo "

    ''' <summary>Which member of a combo item a search or a read uses (the callers pass 0 for the shown text, 2 for the value).</summary>
    Public Enum TargetMember
        Text = 0
        Tag = 1
        Value = 2
        Description = 3
        Content = 4
    End Enum

    ''' <summary>One item of a SuperiorComboEditor: the text shown (Content), its value and a description.</summary>
    Public Class ComboItem
        Public Property Content As String = ""
        Public Property Value As Object
        Public Property Description As String = ""
        Public Property Tag As Object

        Public Sub New(ByVal content As String, ByVal value As Object, ByVal description As String)
            Me.Content = If(content, "")
            Me.Value = value
            Me.Description = If(description, "")
        End Sub
    End Class

    Public Class ComboItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of ComboItem)

        ''' <summary>The item at index, or Nothing when there is no such item.</summary>
        Default Public Shadows ReadOnly Property Item(ByVal index As Integer) As ComboItem
            Get
                If index < 0 OrElse index >= Count Then Return Nothing
                Return MyBase.Item(index)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A drop-down list of items. A cell with this editor keeps the index of its item as its
    ''' Value and shows that item's Content; when Editable, any typed text may stand instead.
    ''' </summary>
    Public Class SuperiorComboEditor
        Inherits CellEditor
        Private ReadOnly m_colItems As New ComboItemCollection

        Public ReadOnly Property Items() As ComboItemCollection
            Get
                Return m_colItems
            End Get
        End Property

        Public Property Editable As Boolean
        ''' <summary>Index of the first item after startIndex whose member equals text exactly; -1 when none does.</summary>
        Public Function FindStringExact(ByVal text As String, ByVal startIndex As Integer, ByVal member As TargetMember) As Integer
            Dim strText As String = If(text, "")
            For i As Integer = Math.Max(startIndex + 1, 0) To m_colItems.Count - 1
                If MemberText(m_colItems(i), member) = strText Then Return i
            Next
            Return -1
        End Function

        Friend Shared Function MemberText(ByVal objItem As ComboItem, ByVal member As TargetMember) As String
            Dim objValue As Object
            Select Case member
                Case TargetMember.Value : objValue = objItem.Value
                Case TargetMember.Tag : objValue = objItem.Tag
                Case TargetMember.Description : objValue = objItem.Description
                Case Else : objValue = objItem.Content
            End Select
            If objValue Is Nothing OrElse TypeOf objValue Is DBNull Then Return ""
            Return Convert.ToString(objValue, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Content of the item whose index is the value.</summary>
        Friend Overrides Function Display(ByVal value As Object) As String
            Dim objItem As ComboItem = ItemOf(value)
            Return If(objItem Is Nothing, "", objItem.Content)
        End Function

        Friend Function ItemOf(ByVal value As Object) As ComboItem
            If IsEmpty(value) Then Return Nothing
            Dim decIndex As Decimal
            If Not NumberEditor.TryToDecimal(value, decIndex) Then Return Nothing
            Return m_colItems(CInt(decIndex))
        End Function

        ''' <summary>The index of the item whose Content is text, or Nothing.</summary>
        Friend Overrides Function Parse(ByVal text As String) As Object
            Dim intIndex As Integer = FindStringExact(text, -1, TargetMember.Content)
            If intIndex < 0 Then Return Nothing
            Return intIndex
        End Function

        ''' <summary>An assigned value is an item index.</summary>
        Friend Overrides Function Normalize(ByVal value As Object) As Object
            If IsEmpty(value) Then Return Nothing
            Dim decIndex As Decimal
            If Not NumberEditor.TryToDecimal(value, decIndex) Then Return Nothing
            Return CInt(decIndex)
        End Function
    End Class

#End Region

    ''' <summary>The character classes of TextEditor.Format and the Shift-JIS byte count of LengthAsByte.</summary>
    Friend Module CharClass

        Public Function ByteCount(ByVal ch As Char) As Integer
            If AscW(ch) < &H80 OrElse (AscW(ch) >= &HFF61 AndAlso AscW(ch) <= &HFF9F) Then Return 1
            Return 2
        End Function

        Public Function CutToLength(ByVal text As String, ByVal intMax As Integer, ByVal blnAsByte As Boolean) As String
            If text Is Nothing Then Return ""
            If intMax <= 0 Then Return text
            Dim intLen As Integer = 0
            For i As Integer = 0 To text.Length - 1
                intLen += If(blnAsByte, ByteCount(text(i)), 1)
                If intLen > intMax Then Return text.Substring(0, i)
            Next
            Return text
        End Function

        Public Function IsAllowed(ByVal ch As Char, ByVal strFormat As String) As Boolean
            If String.IsNullOrEmpty(strFormat) Then Return True
            For Each chClass As Char In strFormat
                Select Case chClass
                    Case "9"c
                        If ch >= "0"c AndAlso ch <= "9"c Then Return True
                    Case "#"c
                        If (ch >= "0"c AndAlso ch <= "9"c) OrElse "+-,.()".IndexOf(ch) >= 0 Then Return True
                    Case "A"c
                        If ch >= "A"c AndAlso ch <= "Z"c Then Return True
                    Case "a"c
                        If ch >= "a"c AndAlso ch <= "z"c Then Return True
                    Case "@"c
                        If AscW(ch) > &H20 AndAlso AscW(ch) < &H7F AndAlso Not Char.IsLetterOrDigit(ch) Then Return True
                    Case "K"c
                        If AscW(ch) >= &HFF61 AndAlso AscW(ch) <= &HFF9F Then Return True
                End Select
            Next
            Return False
        End Function

        ''' <summary>A lower-case letter becomes upper case where only "A" takes letters.</summary>
        Public Function Adjust(ByVal ch As Char, ByVal strFormat As String) As Char
            If Not String.IsNullOrEmpty(strFormat) AndAlso strFormat.Contains("A") AndAlso Not strFormat.Contains("a") _
               AndAlso ch >= "a"c AndAlso ch <= "z"c Then
                Return Char.ToUpperInvariant(ch)
            End If
            Return ch
        End Function

        ''' <summary>The characters of text the format takes, within the length limit.</summary>
        Public Function Filter(ByVal text As String, ByVal objEditor As CellEditor) As String
            Dim sbText As New StringBuilder
            For Each ch As Char In If(text, "")
                Dim chAdj As Char = objEditor.Adjust(ch)
                If ch = vbCr OrElse ch = vbLf OrElse objEditor.Accepts(chAdj) Then sbText.Append(chAdj)
            Next
            Return objEditor.Fit(sbText.ToString)
        End Function
    End Module

End Namespace
