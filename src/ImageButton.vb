''' <summary>
''' A button that shows an image beside its text. FlatStyle.System leaves Button.Image undrawn, so
''' SetImage switches the button to the standard style, which draws the image at ImageAlign.
''' </summary>
Public Class ImageButton
    Inherits Button

    Public Sub SetImage(ByVal image As Bitmap)
        Me.FlatStyle = FlatStyle.Standard
        Me.Image = image
    End Sub

End Class
