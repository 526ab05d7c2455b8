' Stand-in for the shared behaviour of the GrapeCity.Win.Input (InputMan) controls: the
' colours shown while enabled and while disabled, and the Shift-JIS byte count that
' MaxLength uses when LengthAsByte is on.

Imports System.Windows.Forms

Namespace Global.GrapeCity.Win.Input

    ''' <summary>
    ''' The colours of an input control: BackColor/ForeColor while enabled,
    ''' DisabledBackColor/DisabledForeColor while disabled. The control's own BackColor and
    ''' ForeColor keep answering the enabled colours, which the callers compare.
    ''' </summary>
    Friend Class InputColors
        Private ReadOnly m_ctlOwner As Control
        Private ReadOnly m_subApply As Action(Of Color, Color)

        Public BackColor As Color = SystemColors.Window
        Public ForeColor As Color = SystemColors.WindowText
        Public DisabledBackColor As Color = SystemColors.Control
        Public DisabledForeColor As Color = SystemColors.GrayText

        Public Sub New(ByVal ctlOwner As Control, ByVal subApply As Action(Of Color, Color))
            m_ctlOwner = ctlOwner
            m_subApply = subApply
        End Sub

        ''' <summary>Shows the colours of the owner's current state.</summary>
        Public Sub Apply()
            If m_ctlOwner.Enabled Then
                m_subApply(BackColor, ForeColor)
            Else
                m_subApply(DisabledBackColor, DisabledForeColor)
            End If
        End Sub
    End Class

    Friend Module InputText

        ''' <summary>Bytes of one character in Shift-JIS: one for ASCII and half-width kana, else two.</summary>
        Public Function ByteCount(ByVal ch As Char) As Integer
            If AscW(ch) < &H80 OrElse (AscW(ch) >= &HFF61 AndAlso AscW(ch) <= &HFF9F) Then Return 1
            Return 2
        End Function

        ''' <summary>Length of a text in Shift-JIS bytes.</summary>
        Public Function ByteLength(ByVal text As String) As Integer
            Dim intLen As Integer = 0
            For Each ch As Char In If(text, "")
                intLen += ByteCount(ch)
            Next
            Return intLen
        End Function

        ''' <summary>The longest start of text that fits in intMax units (bytes when blnAsByte, else characters); 0 means no limit.</summary>
        Public Function CutToLength(ByVal text As String, ByVal intMax As Integer, ByVal blnAsByte As Boolean) As String
            If text Is Nothing Then Return ""
            If intMax <= 0 Then Return text
            If Not blnAsByte Then Return If(text.Length > intMax, text.Substring(0, intMax), text)
            Dim intLen As Integer = 0
            For i As Integer = 0 To text.Length - 1
                intLen += ByteCount(text(i))
                If intLen > intMax Then Return text.Substring(0, i)
            Next
            Return text
        End Function

        ''' <summary>Length of a text in the units of the limit.</summary>
        Public Function Measure(ByVal text As String, ByVal blnAsByte As Boolean) As Integer
            Return If(blnAsByte, ByteLength(text), If(text, "").Length)
        End Function

        ''' <summary>
        ''' Whether the allowed-character Format takes ch. Format "" takes everything; else each
        ''' letter of it adds a class: "9" digits, "#" digits and number signs (+ - , . ( )),
        ''' "A" upper-case letters, "a" lower-case letters, "@" half-width symbols. Spaces
        ''' follow AllowSpace.
        ''' </summary>
        Public Function IsAllowed(ByVal ch As Char, ByVal strFormat As String, ByVal enmSpace As AllowSpace) As Boolean
            If ch = " "c OrElse ch = ChrW(&H3000) Then
                Select Case enmSpace
                    Case AllowSpace.None : Return False
                    Case AllowSpace.Byte : Return ch = " "c
                End Select
                Return String.IsNullOrEmpty(strFormat)
            End If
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
                End Select
            Next
            Return False
        End Function

        ''' <summary>A typed character as the Format takes it: a lower-case letter becomes upper case where only "A" takes letters.</summary>
        Public Function Adjust(ByVal ch As Char, ByVal strFormat As String) As Char
            If Not String.IsNullOrEmpty(strFormat) AndAlso strFormat.Contains("A") AndAlso Not strFormat.Contains("a") _
               AndAlso ch >= "a"c AndAlso ch <= "z"c Then
                Return Char.ToUpperInvariant(ch)
            End If
            Return ch
        End Function

        ''' <summary>System.Windows.Forms alignment of an InputMan horizontal alignment.</summary>
        Public Function ToAlignment(ByVal enmAlign As AlignHorizontal) As HorizontalAlignment
            Return If(enmAlign = AlignHorizontal.Right, HorizontalAlignment.Right, HorizontalAlignment.Left)
        End Function
    End Module

End Namespace
