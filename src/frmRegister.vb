Partial Public Class frmRegister

    Public Sub New()
        InitializeComponent()
        ' Shows ActiveLock1's software code when the form opens.
        txtCode.Text = ActiveLock1.SoftwareCode
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        ' The entered key must be assigned before RegisteredUser is read, since that check applies
        ' to the key just set.
        ActiveLock1.LiberationKey = txtKey.Text
        If ActiveLock1.RegisteredUser Then
            MessageBox.Show("Thank you for registering this copy of Scrub DNC Pro.", "Thank You!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("The registration key you entered is not valid.", "Invalid Registration Key", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

End Class
