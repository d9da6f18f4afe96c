Partial Public Class frmRegister
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.txtKey = New TextBox With {.Location = New Point(128, 40), .Width = 256}
        Me.btnRegister = New Button With {.Location = New Point(224, 72), .Text = "Register"}
        Me.btnClose = New Button With {.Location = New Point(309, 72), .Text = "Close", .DialogResult = DialogResult.Cancel}
        Me.txtCode = New TextBox With {.Location = New Point(128, 8), .Width = 256, .ReadOnly = True}
        Me.ActiveLock1 = New ActiveLock.NET.ActiveLockNET With {.RegistryPath = "ActiveLock\", .SoftwareCodeLength = 6, .SoftwareName = "ScrubDNCPro"}
        Me.AcceptButton = Me.btnRegister
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New Size(392, 104)
        Me.Controls.AddRange(New Control() {Me.txtKey, Me.btnRegister, Me.btnClose, Me.txtCode, New Label With {.Location = New Point(8, 11), .AutoSize = True, .Text = "Software Code:"}, New Label With {.Location = New Point(8, 43), .AutoSize = True, .Text = "Registration Key:"}})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Register Scrub DNC Pro"
    End Sub

    Friend txtCode, txtKey As TextBox
    Friend WithEvents btnRegister As Button
    Friend btnClose As Button
    Friend ActiveLock1 As ActiveLock.NET.ActiveLockNET

End Class
