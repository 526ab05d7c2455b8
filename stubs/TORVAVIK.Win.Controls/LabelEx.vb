' Stand-in for TORVAVIK.Win.Controls.LabelEx (outside library): a WinForms Label that also
' shows numbers ("#,##0[.0…]") and gives its text back as a Long or as a SQL literal.

Imports System.Windows.Forms
Imports TORVAVIK.Common.Utility

Namespace Global.TORVAVIK.Win.Controls

    Public Class LabelEx
        Inherits Label

        ''' <summary>Shows value with thousands separators and intDecimals decimals.</summary>
        Public Sub SetNumber(ByVal value As Decimal, Optional ByVal intDecimals As Integer = 0)
            Dim strPattern As String = "#,##0"
            If intDecimals > 0 Then strPattern &= "." & New String("0"c, intDecimals)
            Text = value.ToString(strPattern, Globalization.CultureInfo.InvariantCulture)
        End Sub

        ''' <summary>The shown number (separators allowed) as a Long; 0 when the text is no number.</summary>
        Public Function ToLong() As Long
            Return UtilNumber.ToLong(Text.Replace(",", "").Trim())
        End Function

        ''' <summary>The text as a SQL literal.</summary>
        Public Function ToSql() As String
            Return UtilString.ToSql(Text)
        End Function
    End Class

End Namespace
