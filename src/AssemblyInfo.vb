''' <summary>
''' Where the program runs from. CodeBase is "file:///" followed by the full path of the exe with
''' forward slashes, so callers can strip "file:///", "/bin" and the exe name to reach the data folder.
''' </summary>
Public Class AssemblyInfo

    Private m_assembly As System.Reflection.Assembly = GetType(AssemblyInfo).Assembly

    Public ReadOnly Property CodeBase() As String
        Get
            Return "file:///" & New Uri(m_assembly.CodeBase).LocalPath.Replace("\", "/")
        End Get
    End Property

    Public ReadOnly Property AsmName() As String
        Get
            Return m_assembly.GetName().Name
        End Get
    End Property

End Class
