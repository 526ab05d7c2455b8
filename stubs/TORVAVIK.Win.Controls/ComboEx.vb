' Stand-in for TORVAVIK.Win.Controls.ComboEx (outside library): the InputMan Combo with
' items added as (content, value, description), selection by Value or by shown text, and the
' selection given as a SQL literal.

Imports GrapeCity.Win.Input
Imports TORVAVIK.Common.Utility

Namespace Global.TORVAVIK.Win.Controls

    Public Class ComboEx
        Inherits GrapeCity.Win.Input.Combo

        ''' <summary>Adds an item at the end of the list.</summary>
        Public Sub SetItem(ByVal content As String, ByVal value As Object, Optional ByVal description As String = "")
            Items.Add(New ListItem(content, value, description))
        End Sub

        ''' <summary>
        ''' Selects the first item whose Value (or shown text, with TargetMember.Text) reads as
        ''' value; no item matching clears the selection. Returns the index selected.
        ''' </summary>
        Public Function SetSelectedIndex(ByVal value As Object, Optional ByVal target As TargetMember = TargetMember.Value) As Integer
            Dim intIndex As Integer = -1
            If target = TargetMember.Text Then
                Dim strValue As String = If(value, "").ToString()
                For i As Integer = 0 To Items.Count - 1
                    If Items(i).Content = strValue Then
                        intIndex = i
                        Exit For
                    End If
                Next
            Else
                intIndex = IndexOfValue(value)
            End If
            SelectedIndex = intIndex
            Return intIndex
        End Function

        ''' <summary>The text as a SQL literal.</summary>
        Public Function ToSql() As String
            Return UtilString.ToSql(Text)
        End Function

        ''' <summary>The text as a SQL literal shaped by member (LIKE wildcards, trimming).</summary>
        Public Function ToSql(ByVal member As SqlStringMember) As String
            Return UtilString.ToSql(Text, member)
        End Function

        ''' <summary>The text (TargetMember.Text) or the selected item's Value as a SQL literal shaped by member.</summary>
        Public Function ToSql(ByVal target As TargetMember, ByVal member As SqlStringMember) As String
            If target = TargetMember.Text Then Return UtilString.ToSql(Text, member)
            Dim objItem As ListItem = SelectedItem
            Return UtilString.ToSql(If(objItem Is Nothing, Nothing, objItem.Value), member)
        End Function
    End Class

End Namespace
