''' <summary>
''' A status bar with a progress bar inside the owner-drawn panel numbered setProgressBar.
''' </summary>
Public Class ProgressStatus
    Inherits StatusBar

    Public progressBar As New ProgressBar
    Private intProgressPanel As Integer = -1

    Public Sub New()
        progressBar.Hide()
        Me.Controls.Add(progressBar)
    End Sub

    Public Property setProgressBar() As Integer
        Get
            Return intProgressPanel
        End Get
        Set(ByVal Value As Integer)
            intProgressPanel = Value
        End Set
    End Property

    Public Property ProgressBarVisible() As Boolean
        Get
            Return progressBar.Visible
        End Get
        Set(ByVal Value As Boolean)
            progressBar.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' The progress panel is owner-drawn, so each time it is drawn the bar is laid over it.
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal sbdevent As StatusBarDrawItemEventArgs)
        If intProgressPanel >= 0 AndAlso sbdevent.Panel Is Me.Panels(intProgressPanel) Then
            progressBar.Bounds = sbdevent.Bounds
        End If
        MyBase.OnDrawItem(sbdevent)
    End Sub

End Class
