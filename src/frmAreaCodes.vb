Option Explicit On 

Public Class frmAreaCodes
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmAreaCodes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim objAssemblyInfo As New AssemblyInfo
        Dim sPath As String = Replace(Replace(Replace(Replace(objAssemblyInfo.CodeBase, "file:///", ""), "/bin", ""), objAssemblyInfo.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)

        Dim objCSV As New ScrubDNCPro.CSVDataTable
        ' The trailing separator left by the line above lets the file name be appended directly.
        objCSV.ParseCSVFile(sPath & "areacodes.csv")
        dgAreaCodes.DataSource = objCSV

    End Sub
End Class
