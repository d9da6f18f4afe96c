Public Class frmStates

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub frmStates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dtTable As CSVDataTable
        Dim AsmInfo As New AssemblyInfo
        Dim strAppPath As String

        strAppPath = Replace(Replace(Replace(Replace(AsmInfo.CodeBase, "file:///", ""), "/bin", ""), AsmInfo.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)

        dtTable = New CSVDataTable
        dtTable.ParseCSVFile(strAppPath & "states.csv")
        Me.dgStates.DataSource = dtTable

    End Sub

End Class
