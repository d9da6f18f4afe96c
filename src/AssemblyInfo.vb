Public Class AssemblyInfo

    Public ReadOnly Property CodeBase() As String = "file:///" & New Uri(GetType(AssemblyInfo).Assembly.CodeBase).LocalPath.Replace("\", "/")
    Public ReadOnly Property AsmName() As String = GetType(AssemblyInfo).Assembly.GetName().Name

End Class
