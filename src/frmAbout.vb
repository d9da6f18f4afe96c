' About dialog that shows the version of its own assembly in lblVersion.
Partial Public Class frmAbout

    Public Sub New()
        InitializeComponent()
        lblVersion.Text = "Version " & GetType(frmAbout).Assembly.GetName().Version.ToString
    End Sub

End Class
