' Stand-in for TORVAVIK.Win.Controls.EditEx (outside library): the InputMan Edit text box
' with its text given as a SQL literal.

Imports TORVAVIK.Common.Utility

Namespace Global.TORVAVIK.Win.Controls

    Public Class EditEx
        Inherits GrapeCity.Win.Input.Edit

        ''' <summary>The text as a SQL literal.</summary>
        Public Function ToSql() As String
            Return UtilString.ToSql(Text)
        End Function

        ''' <summary>The text as a SQL literal shaped by member (LIKE wildcards, trimming).</summary>
        Public Function ToSql(ByVal member As SqlStringMember) As String
            Return UtilString.ToSql(Text, member)
        End Function
    End Class

End Namespace
