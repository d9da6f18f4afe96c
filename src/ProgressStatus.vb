''' <summary>
''' A status bar hosting a hidden progress bar, which is laid over the panel at index setProgressBar
''' each time that panel is owner-drawn; -1 turns this placement off.
''' </summary>
Public Class ProgressStatus
    Inherits StatusBar

    Public progressBar As New ProgressBar With {.Visible = False}
    Public Property setProgressBar() As Integer = -1

    Public Sub New()
        Me.Controls.Add(progressBar)
    End Sub

    Public WriteOnly Property ProgressBarVisible() As Boolean
        Set(ByVal Value As Boolean)
            progressBar.Visible = Value
        End Set
    End Property

    Protected Overrides Sub OnDrawItem(ByVal sbdevent As StatusBarDrawItemEventArgs)
        If setProgressBar >= 0 AndAlso sbdevent.Panel Is Me.Panels(setProgressBar) Then progressBar.Bounds = sbdevent.Bounds
        MyBase.OnDrawItem(sbdevent)
    End Sub

End Class
