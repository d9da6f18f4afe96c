''' <summary>
''' The registration dialog: shows the software code and takes a registration key.
''' </summary>
Partial Public Class frmRegister

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCode.Text = ActiveLock1.SoftwareCode
    End Sub

    ''' <summary>
    ''' Hands the key to ActiveLock and says whether it was accepted; the dialog stays open.
    ''' </summary>
    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        ActiveLock1.LiberationKey = txtKey.Text
        If ActiveLock1.RegisteredUser Then
            MessageBox.Show("Thank you for registering this copy of Scrub DNC Pro.", "Thank You!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("The registration key you entered is not valid. Please check it and try again.", "Invalid Registration Key", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

End Class
