''' <summary>
''' Gives progress as a fraction, not a percent, and seconds left by scaling elapsed time: 25 of 100
''' after 10 s gives 0.25 and 30.
''' </summary>
Public Class StatusEventArgs
    Inherits EventArgs

    Public ReadOnly Property PercentComplete() As Double
    Public ReadOnly Property TimeRemaining() As Integer

    Public Sub New(ByVal position As Long, ByVal length As Long, ByVal timeStart As Date)
        If length > 0 Then PercentComplete = position / length
        If position > 0 Then TimeRemaining = Now.Subtract(timeStart).TotalSeconds * (length - position) / position
    End Sub

End Class
