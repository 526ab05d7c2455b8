' Stand-in for TORVAVIK.Common.Utility.UtilString of the outside TORVAVIK library
' (written from its callers in src/; the library itself can't be had).
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.Text

Namespace Global.TORVAVIK.Common.Utility

    ''' <summary>
    ''' String helpers: SQL text literals and Shift-JIS byte lengths. A Module, so that ToSql and
    ''' LenB are reached unqualified through the namespace import.
    ''' </summary>
    Public Module UtilString

        ''' <summary>The byte counting of the screens: Shift-JIS, two bytes for full-width characters.</summary>
        Private ReadOnly m_objSjis As Encoding = Encoding.GetEncoding(932)

        ''' <summary>
        ''' A quoted SQL text literal with each ' doubled. "" and Nothing give NULL.
        ''' </summary>
        <Extension()>
        Public Function ToSql(ByVal value As String) As String
            Return ToSql(value, SqlStringMember.None)
        End Function

        ''' <summary>
        ''' A quoted SQL literal of a cell or field value. Nothing, DBNull and "" give NULL;
        ''' a Date gives the date literal of UtilDate.ToSql (with its time of day).
        ''' </summary>
        Public Function ToSql(ByVal value As Object) As String
            If TypeOf value Is Date Then
                Return "'" & CDate(value).ToString(UtilDate.SQL_DATE_FORMAT, Globalization.CultureInfo.InvariantCulture) & "'"
            End If
            Return ToSql(ValueText(value), SqlStringMember.None)
        End Function

        ''' <summary>
        ''' A quoted SQL text literal shaped by member: plain, trimmed, or with the LIKE wildcard %
        ''' before, after or around the text. "" and Nothing give NULL.
        ''' </summary>
        Public Function ToSql(ByVal value As Object, ByVal member As SqlStringMember) As String
            Dim strValue As String = ValueText(value)
            If member = SqlStringMember.Bothsides Then
                strValue = strValue.Trim()
            End If
            If strValue = "" Then
                Return "NULL"
            End If
            Dim blnOwnWildcard As Boolean = strValue.IndexOfAny(New Char() {"%"c, "_"c}) >= 0
            Select Case member
                Case SqlStringMember.Forward, SqlStringMember.Front
                    strValue = strValue & "%"
                Case SqlStringMember.After
                    strValue = "%" & strValue
                Case SqlStringMember.Both, SqlStringMember.Middle
                    strValue = "%" & strValue & "%"
                Case SqlStringMember.DefaultBoth
                    If Not blnOwnWildcard Then strValue = "%" & strValue & "%"
                Case SqlStringMember.DefaultEnd
                    If Not blnOwnWildcard Then strValue = strValue & "%"
            End Select
            Return "'" & strValue.Replace("'", "''") & "'"
        End Function

        ''' <summary>The length of a text in Shift-JIS bytes.</summary>
        Public Function LenB(ByVal value As String) As Integer
            If value Is Nothing Then
                Return 0
            End If
            Return m_objSjis.GetByteCount(value)
        End Function

        ''' <summary>
        ''' The longest head of a text that fits in the given number of Shift-JIS bytes; a
        ''' full-width character that would be split is left out.
        ''' </summary>
        Public Function LeftB(ByVal value As String, ByVal length As Integer) As String
            If value Is Nothing OrElse length <= 0 Then
                Return ""
            End If
            Dim intBytes As Integer = 0
            Dim intIndex As Integer = 0
            While intIndex < value.Length
                ' A surrogate pair is one character and is counted or cut as one.
                Dim intCharLen As Integer = If(Char.IsSurrogatePair(value, intIndex), 2, 1)
                Dim intCharBytes As Integer = m_objSjis.GetByteCount(value.Substring(intIndex, intCharLen))
                If intBytes + intCharBytes > length Then
                    Exit While
                End If
                intBytes += intCharBytes
                intIndex += intCharLen
            End While
            Return value.Substring(0, intIndex)
        End Function

        Private Function ValueText(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then
                Return ""
            End If
            Return value.ToString()
        End Function

    End Module

End Namespace
