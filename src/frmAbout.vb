Partial Public Class frmAbout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        lblVersion.Text = "Version " & GetType(frmAbout).Assembly.GetName().Version.ToString
    End Sub

End Class
