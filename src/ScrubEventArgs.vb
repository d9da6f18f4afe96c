''' <summary>
''' Event data with the counts of clean and DNC numbers from one scrub.
''' </summary>
Public Class ScrubEventArgs
    Inherits EventArgs

    Public ReadOnly Property Clean() As Integer
    Public ReadOnly Property DNC() As Integer

    Public Sub New(ByVal Clean As Integer, ByVal DNC As Integer)
        Me.Clean = Clean
        Me.DNC = DNC
    End Sub

End Class
