Public Class ImageButton
    Inherits Button

    ' FlatStyle.System draws no Button.Image; the standard style draws it at ImageAlign.
    Public Sub SetImage(ByVal image As Bitmap)
        Me.FlatStyle = FlatStyle.Standard
        Me.Image = image
    End Sub

End Class
