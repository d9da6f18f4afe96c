Partial Class frmStates
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents dgStates As System.Windows.Forms.DataGrid
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmStates))
        Me.dgStates = New System.Windows.Forms.DataGrid
        CType(Me.dgStates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgStates
        '
        Me.dgStates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgStates.CaptionText = "State DNC List Ordering Informaiton - Updated May 21, 2004"
        Me.dgStates.DataMember = ""
        Me.dgStates.FlatMode = True
        Me.dgStates.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgStates.Location = New System.Drawing.Point(0, 0)
        Me.dgStates.Name = "dgStates"
        Me.dgStates.ReadOnly = True
        Me.dgStates.Size = New System.Drawing.Size(496, 416)
        Me.dgStates.TabIndex = 0
        '
        'frmStates
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(496, 414)
        Me.Controls.Add(Me.dgStates)
        Me.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStates"
        Me.Text = "State DNC Lists"
        CType(Me.dgStates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
