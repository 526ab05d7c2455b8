' Stand-in for TORVAVIK.Win.Controls.CheckBoxEx and RadioButtonEx (outside library): WinForms
' check box and radio button; the check box records whether its state was changed (Modified).

Imports System.Windows.Forms

Namespace Global.TORVAVIK.Win.Controls

    Public Class CheckBoxEx
        Inherits CheckBox

        ''' <summary>True once Checked has changed; code may reset it.</summary>
        Public Property Modified As Boolean

        Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
            Modified = True
            MyBase.OnCheckedChanged(e)
        End Sub
    End Class

    Public Class RadioButtonEx
        Inherits RadioButton
    End Class

End Namespace
