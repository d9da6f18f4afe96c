''' <summary>
''' Event data with three read-only integers; ImportDNCList in the tests returns Records as the
''' number of numbers one import took in.
''' </summary>
Public Class DNCEventArgs
    Inherits EventArgs

    Public ReadOnly Property Index() As Integer
    Public ReadOnly Property Records() As Integer
    Public ReadOnly Property SettingsIndex() As Integer

    Public Sub New(ByVal Success As Boolean, ByVal Index As Integer, ByVal Records As Integer, ByVal SettingsIndex As Integer)
        Me.Index = Index
        Me.Records = Records
        Me.SettingsIndex = SettingsIndex
    End Sub

End Class
