' Stand-in for TORVAVIK.Win.Controls.NumberEx (outside library): the InputMan Number box,
' set from database values and given as a SQL number literal.

Imports System.Globalization

Namespace Global.TORVAVIK.Win.Controls

    Public Class NumberEx
        Inherits GrapeCity.Win.Input.Number

        ''' <summary>Sets the value from a field or number; Nothing, DBNull and text that is no number empty the box.</summary>
        Public Sub SetValue(ByVal value As Object)
            If value Is Nothing OrElse IsDBNull(value) OrElse Not IsNumeric(value) Then
                Me.Value = Nothing
            Else
                Me.Value = CDec(value)
            End If
        End Sub

        ''' <summary>The value as a SQL number literal; NULL when empty.</summary>
        Public Function ToSql() As String
            If Value Is Nothing Then Return "NULL"
            Return Value.Value.ToString(CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace
