''' <summary>
''' Progress of an import or a scrub: position of length, started at timeStart.
''' </summary>
Public Class StatusEventArgs
    Inherits EventArgs

    Private lngPosition As Long
    Private lngLength As Long
    Private dteStart As Date

    Public Sub New(ByVal position As Long, ByVal length As Long, ByVal timeStart As Date)
        lngPosition = position
        lngLength = length
        dteStart = timeStart
    End Sub

    ''' <summary>
    ''' The fraction done, from 0 to 1; 0 while the length is not known yet.
    ''' </summary>
    Public ReadOnly Property PercentComplete() As Double
        Get
            If lngLength <= 0 Then Return 0
            Return lngPosition / lngLength
        End Get
    End Property

    ''' <summary>
    ''' Whole seconds left, at the rate of the time elapsed so far; 0 before anything is done.
    ''' </summary>
    Public ReadOnly Property TimeRemaining() As Integer
        Get
            If lngPosition <= 0 Then Return 0
            Return CInt(Now.Subtract(dteStart).TotalSeconds * (lngLength - lngPosition) / lngPosition)
        End Get
    End Property

End Class
