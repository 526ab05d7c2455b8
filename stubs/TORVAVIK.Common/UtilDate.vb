' Stand-in for TORVAVIK.Common.Utility.UtilDate of the outside TORVAVIK library
' (written from its callers in src/; the library itself can't be had).
Option Explicit On

Imports System.Globalization

Namespace Global.TORVAVIK.Common.Utility

    ''' <summary>
    ''' Date helpers. A class (not a Module) so that its ToSql does not clash with UtilString.ToSql
    ''' when both are reached unqualified through the namespace import.
    ''' </summary>
    Public NotInheritable Class UtilDate

        ''' <summary>
        ''' The one text form of a date in the database: NOW() of the database client writes it, the
        ''' date literals below write it, and Mono.Data.Sqlite reads it back from DATETIME columns.
        ''' Text in this form also sorts and compares in date order.
        ''' </summary>
        Public Const SQL_DATE_FORMAT As String = "yyyy-MM-dd HH:mm:ss"

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Turns a Date, or text that reads as one, into a quoted SQL date literal.
        ''' Nothing, DBNull, "" and text that is no date give NULL.
        ''' </summary>
        Public Shared Function ToSql(ByVal value As Object, Optional ByVal member As SqlDateMember = SqlDateMember.Date) As String
            If Not IsDateValue(value) Then
                Return "NULL"
            End If
            Dim dtm As Date = ToDate(value)
            Select Case member
                Case SqlDateMember.SmallDateTime
                    dtm = dtm.Date.AddHours(dtm.Hour).AddMinutes(dtm.Minute)
                Case SqlDateMember.After
                    dtm = dtm.Date.AddDays(1).AddSeconds(-1)
                Case Else
                    dtm = dtm.Date
            End Select
            Return "'" & dtm.ToString(SQL_DATE_FORMAT, CultureInfo.InvariantCulture) & "'"
        End Function

        ''' <summary>
        ''' Reads a Date from a Date, or from text such as "yyyy/MM/dd HH:mm" or the database form.
        ''' Anything else gives Date.MinValue.
        ''' </summary>
        Public Shared Function ToDate(ByVal value As Object) As Date
            If TypeOf value Is Date Then
                Return CDate(value)
            End If
            If Not IsDateValue(value) Then
                Return Date.MinValue
            End If
            Dim strValue As String = value.ToString().Trim()
            Dim dtm As Date
            If Date.TryParseExact(strValue, SQL_DATE_FORMAT, CultureInfo.InvariantCulture, DateTimeStyles.None, dtm) Then
                Return dtm
            End If
            Return CDate(strValue)
        End Function

        ''' <summary>
        ''' Formats a database value as a date with the given format; DBNull, Nothing and text that is
        ''' no date give "".
        ''' </summary>
        Public Overloads Shared Function ToString(ByVal value As Object, ByVal format As String) As String
            If Not IsDateValue(value) Then
                Return ""
            End If
            Return ToDate(value).ToString(format)
        End Function

        Private Shared Function IsDateValue(ByVal value As Object) As Boolean
            If value Is Nothing OrElse IsDBNull(value) Then
                Return False
            End If
            If TypeOf value Is Date Then
                Return True
            End If
            Dim strValue As String = value.ToString().Trim()
            Dim dtm As Date
            Return strValue <> "" AndAlso
                (Date.TryParseExact(strValue, SQL_DATE_FORMAT, CultureInfo.InvariantCulture, DateTimeStyles.None, dtm) OrElse IsDate(strValue))
        End Function

    End Class

End Namespace
