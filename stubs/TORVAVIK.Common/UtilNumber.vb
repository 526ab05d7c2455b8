' Stand-in for TORVAVIK.Common.Utility.UtilNumber of the outside TORVAVIK library
' (written from its callers in src/; the library itself can't be had).
Option Explicit On

Imports System.Globalization

Namespace Global.TORVAVIK.Common.Utility

    ''' <summary>
    ''' Number helpers: tolerant conversions of cell and field values, rounding at a decimal
    ''' position, and the evaluation of price formulas. A Module, so that its members are reached
    ''' unqualified through the namespace import.
    ''' </summary>
    Public Module UtilNumber

        ''' <summary>An Integer from any value; Nothing, DBNull, "" and text that is no number give 0.</summary>
        Public Function ToInt(ByVal value As Object) As Integer
            Return CInt(ToDecimal(value))
        End Function

        ''' <summary>A Long from any value; Nothing, DBNull, "" and text that is no number give 0.</summary>
        Public Function ToLong(ByVal value As Object) As Long
            Return CLng(ToDecimal(value))
        End Function

        ''' <summary>A Byte from any value; Nothing, DBNull, "", text that is no number and numbers outside 0-255 (the -1 of a blank list entry) give 0.</summary>
        Public Function ToByte(ByVal value As Object) As Byte
            Dim decValue As Decimal = ToDecimal(value)
            If decValue < Byte.MinValue OrElse decValue > Byte.MaxValue Then Return 0
            Return CByte(decValue)
        End Function

        ''' <summary>A Double from any value; Nothing, DBNull, "" and text that is no number give 0.</summary>
        Public Function ToDouble(ByVal value As Object) As Double
            If value Is Nothing OrElse IsDBNull(value) Then
                Return 0
            End If
            If TypeOf value Is Double OrElse TypeOf value Is Single Then
                Return CDbl(value)
            End If
            If IsNumeric(value) Then
                Return CDbl(value)
            End If
            Return 0
        End Function

        ''' <summary>
        ''' A Date from any value (the bare ToDate of the program); see UtilDate.ToDate.
        ''' </summary>
        Public Function ToDate(ByVal value As Object) As Date
            Return UtilDate.ToDate(value)
        End Function

        ''' <summary>Rounds half away from zero at the given number of decimal places.</summary>
        Public Function DecRound(ByVal value As Decimal, Optional ByVal digits As Integer = 0) As Decimal
            Return Math.Round(value, digits, MidpointRounding.AwayFromZero)
        End Function

        ''' <summary>Rounds up (towards plus infinity) at the given number of decimal places.</summary>
        Public Function DecCeil(ByVal value As Decimal, Optional ByVal digits As Integer = 0) As Decimal
            Dim decScale As Decimal = Scale(digits)
            Return Math.Ceiling(value * decScale) / decScale
        End Function

        ''' <summary>Rounds down (towards minus infinity) at the given number of decimal places.</summary>
        Public Function DecFloor(ByVal value As Decimal, Optional ByVal digits As Integer = 0) As Decimal
            Dim decScale As Decimal = Scale(digits)
            Return Math.Floor(value * decScale) / decScale
        End Function

        ''' <summary>
        ''' Evaluates a formula of numbers, + - * /, unary signs and parentheses with the usual
        ''' precedence, e.g. "3*200*80/100" gives 480. Anything else raises a FormatException.
        ''' </summary>
        Public Function CalcFormula(ByVal formula As String) As Double
            Dim intPos As Integer = 0
            Dim strText As String = If(formula, "").Replace(" ", "")
            Dim dblResult As Double = CalcSum(strText, intPos)
            If intPos <> strText.Length Then
                Throw New FormatException("計算式が誤っています：" & formula)
            End If
            Return dblResult
        End Function

        Private Function CalcSum(ByVal text As String, ByRef pos As Integer) As Double
            Dim dblValue As Double = CalcProduct(text, pos)
            While pos < text.Length AndAlso (text(pos) = "+"c OrElse text(pos) = "-"c)
                Dim chrOp As Char = text(pos)
                pos += 1
                Dim dblRight As Double = CalcProduct(text, pos)
                dblValue = If(chrOp = "+"c, dblValue + dblRight, dblValue - dblRight)
            End While
            Return dblValue
        End Function

        Private Function CalcProduct(ByVal text As String, ByRef pos As Integer) As Double
            Dim dblValue As Double = CalcFactor(text, pos)
            While pos < text.Length AndAlso (text(pos) = "*"c OrElse text(pos) = "/"c)
                Dim chrOp As Char = text(pos)
                pos += 1
                Dim dblRight As Double = CalcFactor(text, pos)
                dblValue = If(chrOp = "*"c, dblValue * dblRight, dblValue / dblRight)
            End While
            Return dblValue
        End Function

        Private Function CalcFactor(ByVal text As String, ByRef pos As Integer) As Double
            If pos >= text.Length Then
                Throw New FormatException("計算式が誤っています：" & text)
            End If
            Select Case text(pos)
                Case "+"c
                    pos += 1
                    Return CalcFactor(text, pos)
                Case "-"c
                    pos += 1
                    Return -CalcFactor(text, pos)
                Case "("c
                    pos += 1
                    Dim dblValue As Double = CalcSum(text, pos)
                    If pos >= text.Length OrElse text(pos) <> ")"c Then
                        Throw New FormatException("計算式が誤っています：" & text)
                    End If
                    pos += 1
                    Return dblValue
            End Select
            Dim intStart As Integer = pos
            While pos < text.Length AndAlso (Char.IsDigit(text(pos)) OrElse text(pos) = "."c)
                pos += 1
            End While
            Dim dblNumber As Double
            If Not Double.TryParse(text.Substring(intStart, pos - intStart), NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, dblNumber) Then
                Throw New FormatException("計算式が誤っています：" & text)
            End If
            Return dblNumber
        End Function

        Private Function ToDecimal(ByVal value As Object) As Decimal
            If value Is Nothing OrElse IsDBNull(value) Then
                Return 0
            End If
            If IsNumeric(value) Then
                Return CDec(value)
            End If
            Return 0
        End Function

        Private Function Scale(ByVal digits As Integer) As Decimal
            Dim decScale As Decimal = 1
            For intIndex As Integer = 1 To digits
                decScale *= 10
            Next
            For intIndex As Integer = -1 To digits Step -1
                decScale /= 10
            Next
            Return decScale
        End Function

    End Module

End Namespace
