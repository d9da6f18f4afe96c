''' <summary>
''' Raised when a DNC list's format pass and import finish: the list view row, the record count and
''' the settings section number of the list.
''' </summary>
Public Class DNCEventArgs
    Inherits EventArgs

    Private intIndex As Integer
    Private intRecords As Integer
    Private intSettingsIndex As Integer

    Public Sub New(ByVal Success As Boolean, ByVal Index As Integer, ByVal Records As Integer, ByVal SettingsIndex As Integer)
        intIndex = Index
        intRecords = Records
        intSettingsIndex = SettingsIndex
    End Sub

    Public ReadOnly Property Index() As Integer
        Get
            Return intIndex
        End Get
    End Property

    Public ReadOnly Property Records() As Integer
        Get
            Return intRecords
        End Get
    End Property

    Public ReadOnly Property SettingsIndex() As Integer
        Get
            Return intSettingsIndex
        End Get
    End Property

End Class
