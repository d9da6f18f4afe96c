Partial Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.lblVersion = New Label With {.Location = New Point(16, 48), .AutoSize = True}
        Me.btnOK = New Button With {.Location = New Point(189, 80), .Text = "OK", .DialogResult = DialogResult.OK}
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New Size(280, 114)
        Me.Controls.AddRange(New Control() {Me.btnOK, Me.lblVersion, New Label With {.Location = New Point(16, 16), .AutoSize = True, .Text = "Scrub DNC Pro", .Font = New Font("Tahoma", 12, FontStyle.Bold)}})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "About Scrub DNC Pro"
    End Sub

    Friend lblVersion As Label
    Friend btnOK As Button

End Class
