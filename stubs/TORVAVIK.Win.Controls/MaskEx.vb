' Stand-in for TORVAVIK.Win.Controls.MaskEx (outside library): the InputMan Mask box as the
' screens place it.

Namespace Global.TORVAVIK.Win.Controls

    Public Class MaskEx
        Inherits GrapeCity.Win.Input.Mask
    End Class

End Namespace
