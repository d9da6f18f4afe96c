Partial Public Class frmRegister
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.lblKey = New System.Windows.Forms.Label()
        Me.txtKey = New System.Windows.Forms.TextBox()
        Me.btnRegister = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ActiveLock1 = New ActiveLock.NET.ActiveLockNET()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(8, 8)
        Me.lblMessage.Size = New System.Drawing.Size(376, 32)
        Me.lblMessage.Text = "This copy of Scrub DNC Pro is not registered. Get a registration key for the software code below, then enter it here."
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(8, 48)
        Me.lblCode.Size = New System.Drawing.Size(112, 16)
        Me.lblCode.Text = "Software Code:"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(128, 46)
        Me.txtCode.ReadOnly = True
        Me.txtCode.Size = New System.Drawing.Size(256, 21)
        Me.txtCode.TabIndex = 2
        '
        'lblKey
        '
        Me.lblKey.Location = New System.Drawing.Point(8, 80)
        Me.lblKey.Size = New System.Drawing.Size(112, 16)
        Me.lblKey.Text = "Registration Key:"
        '
        'txtKey
        '
        Me.txtKey.Location = New System.Drawing.Point(128, 78)
        Me.txtKey.Size = New System.Drawing.Size(256, 21)
        Me.txtKey.TabIndex = 0
        '
        'btnRegister
        '
        Me.btnRegister.Location = New System.Drawing.Point(224, 112)
        Me.btnRegister.Size = New System.Drawing.Size(75, 24)
        Me.btnRegister.TabIndex = 1
        Me.btnRegister.Text = "Register"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(309, 112)
        Me.btnClose.Size = New System.Drawing.Size(75, 24)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        '
        'ActiveLock1
        '
        Me.ActiveLock1.HashAlgorithm = ActiveLock.NET.ActiveLockNET.THastType.SHA1CryptoServiceProvider
        Me.ActiveLock1.LiberationKeyLength = 16
        Me.ActiveLock1.LockToComputerName = False
        Me.ActiveLock1.LockToHardDrive = False
        Me.ActiveLock1.LockToRandomNumber = True
        Me.ActiveLock1.LockToWindowsSerial = True
        Me.ActiveLock1.RegistryPath = "ActiveLock\"
        Me.ActiveLock1.Salt = ""
        Me.ActiveLock1.SoftwareCodeLength = 6
        Me.ActiveLock1.SoftwareName = "ScrubDNCPro"
        '
        'frmRegister
        '
        Me.AcceptButton = Me.btnRegister
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(392, 144)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMessage, Me.lblCode, Me.txtCode, Me.lblKey, Me.txtKey, Me.btnRegister, Me.btnClose})
        Me.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Register Scrub DNC Pro"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents txtKey As System.Windows.Forms.TextBox
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ActiveLock1 As ActiveLock.NET.ActiveLockNET

End Class
