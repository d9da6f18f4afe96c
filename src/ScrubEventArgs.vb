''' <summary>
''' Raised when a scrub finishes: how many lines went to the _CLEAN file and how many to the _DNC file.
''' </summary>
Public Class ScrubEventArgs
    Inherits EventArgs

    Private intClean As Integer
    Private intDNC As Integer

    Public Sub New(ByVal Clean As Integer, ByVal DNC As Integer)
        intClean = Clean
        intDNC = DNC
    End Sub

    Public ReadOnly Property Clean() As Integer
        Get
            Return intClean
        End Get
    End Property

    Public ReadOnly Property DNC() As Integer
        Get
            Return intDNC
        End Get
    End Property

End Class
