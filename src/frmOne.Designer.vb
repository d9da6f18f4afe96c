Partial Public Class frmOne
    Inherits System.Windows.Forms.Form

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOne))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstDNCLists = New System.Windows.Forms.ListView()
        Me.FileName = New System.Windows.Forms.ColumnHeader()
        Me.Records = New System.Windows.Forms.ColumnHeader()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnRemove = New ScrubDNCPro.ImageButton()
        Me.btnAdd = New ScrubDNCPro.ImageButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtListToScrub = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnScrub = New ScrubDNCPro.ImageButton()
        Me.btnBrowse = New ScrubDNCPro.ImageButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.smallImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusBar1 = New ScrubDNCPro.ProgressStatus()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel()
        Me.ActiveLock1 = New ActiveLock.NET.ActiveLockNET()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuImport = New System.Windows.Forms.MenuItem()
        Me.mnuRemove = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuViewLog = New System.Windows.Forms.MenuItem()
        Me.mnuClearLog = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.mnuRegistration = New System.Windows.Forms.MenuItem()
        Me.mnuGetKeyOnline = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.mnuRegister = New System.Windows.Forms.MenuItem()
        Me.mnuDNCInfo = New System.Windows.Forms.MenuItem()
        Me.mnuStateDNCList = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuAreaCodes = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuWebsite = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lstDNCLists)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnRemove)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 112)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(476, 144)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Do Not Call Lists"
        '
        'lstDNCLists
        '
        Me.lstDNCLists.AllowColumnReorder = True
        Me.lstDNCLists.AllowDrop = True
        Me.lstDNCLists.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstDNCLists.AutoArrange = False
        Me.lstDNCLists.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FileName, Me.Records})
        Me.lstDNCLists.FullRowSelect = True
        Me.lstDNCLists.Location = New System.Drawing.Point(8, 69)
        Me.lstDNCLists.MultiSelect = False
        Me.lstDNCLists.Name = "lstDNCLists"
        Me.lstDNCLists.Size = New System.Drawing.Size(460, 67)
        Me.lstDNCLists.TabIndex = 5
        Me.lstDNCLists.View = System.Windows.Forms.View.Details
        '
        'FileName
        '
        Me.FileName.Text = "File Name"
        Me.FileName.Width = 378
        '
        'Records
        '
        Me.Records.Text = "Records"
        Me.Records.Width = 77
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.Location = New System.Drawing.Point(16, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(248, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Drag and drop your ""Do Not Call"" lists into this box"
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Enabled = False
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRemove.Image = CType(resources.GetObject("btnRemove.Image"), System.Drawing.Image)
        Me.btnRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.Location = New System.Drawing.Point(384, 37)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(80, 24)
        Me.btnRemove.TabIndex = 4
        Me.btnRemove.Text = "Remove"
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(304, 37)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(80, 24)
        Me.btnAdd.TabIndex = 3
        Me.btnAdd.Text = "Add"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.txtListToScrub)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.btnScrub)
        Me.GroupBox2.Controls.Add(Me.btnBrowse)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(476, 80)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "List to Scrub"
        '
        'txtListToScrub
        '
        Me.txtListToScrub.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtListToScrub.Location = New System.Drawing.Point(8, 32)
        Me.txtListToScrub.Name = "txtListToScrub"
        Me.txtListToScrub.ReadOnly = True
        Me.txtListToScrub.Size = New System.Drawing.Size(288, 21)
        Me.txtListToScrub.TabIndex = 9
        Me.txtListToScrub.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(288, 16)
        Me.Label3.TabIndex = 8
        '
        'btnScrub
        '
        Me.btnScrub.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnScrub.Enabled = False
        Me.btnScrub.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnScrub.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte))
        Me.btnScrub.Image = CType(resources.GetObject("btnScrub.Image"), System.Drawing.Image)
        Me.btnScrub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnScrub.Location = New System.Drawing.Point(384, 37)
        Me.btnScrub.Name = "btnScrub"
        Me.btnScrub.Size = New System.Drawing.Size(80, 24)
        Me.btnScrub.TabIndex = 5
        Me.btnScrub.Text = "Scrub"
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBrowse.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte))
        Me.btnBrowse.Image = CType(resources.GetObject("btnBrowse.Image"), System.Drawing.Image)
        Me.btnBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.Location = New System.Drawing.Point(304, 37)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(80, 24)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "Browse"
        '
        'smallImageList
        '
        Me.smallImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.smallImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.smallImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 267)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2})
        Me.StatusBar1.ProgressBarVisible = False
        Me.StatusBar1.setProgressBar = 1
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(492, 22)
        Me.StatusBar1.TabIndex = 6
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Text = "   Ready..."
        Me.StatusBarPanel1.Width = 326
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.MinWidth = 150
        Me.StatusBarPanel2.Style = System.Windows.Forms.StatusBarPanelStyle.OwnerDraw
        Me.StatusBarPanel2.Width = 150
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
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuRegistration, Me.mnuDNCInfo, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuImport, Me.mnuRemove, Me.MenuItem1, Me.mnuViewLog, Me.mnuClearLog, Me.MenuItem5, Me.mnuExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuImport
        '
        Me.mnuImport.Index = 0
        Me.mnuImport.Text = "Import DNC List"
        '
        'mnuRemove
        '
        Me.mnuRemove.Enabled = False
        Me.mnuRemove.Index = 1
        Me.mnuRemove.Text = "Remove DNC List"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "-"
        '
        'mnuViewLog
        '
        Me.mnuViewLog.Index = 3
        Me.mnuViewLog.Text = "View Log File"
        '
        'mnuClearLog
        '
        Me.mnuClearLog.Index = 4
        Me.mnuClearLog.Text = "Clear Log File"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 5
        Me.MenuItem5.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 6
        Me.mnuExit.Text = "E&xit"
        '
        'mnuRegistration
        '
        Me.mnuRegistration.Index = 1
        Me.mnuRegistration.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGetKeyOnline, Me.MenuItem6, Me.mnuRegister})
        Me.mnuRegistration.Text = "&Registration"
        '
        'mnuGetKeyOnline
        '
        Me.mnuGetKeyOnline.Index = 0
        Me.mnuGetKeyOnline.Text = "Get Registration Key Online"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        Me.MenuItem6.Text = "-"
        '
        'mnuRegister
        '
        Me.mnuRegister.Index = 2
        Me.mnuRegister.Text = "Register Scrub DNC Pro"
        '
        'mnuDNCInfo
        '
        Me.mnuDNCInfo.Index = 2
        Me.mnuDNCInfo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuStateDNCList, Me.MenuItem2, Me.mnuAreaCodes})
        Me.mnuDNCInfo.Text = "DNC &Information"
        '
        'mnuStateDNCList
        '
        Me.mnuStateDNCList.Index = 0
        Me.mnuStateDNCList.Text = "State DNC Lists"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'mnuAreaCodes
        '
        Me.mnuAreaCodes.Index = 2
        Me.mnuAreaCodes.Text = "Area Code Lookup"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 3
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuWebsite, Me.MenuItem11, Me.MenuItem3, Me.mnuAbout})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuWebsite
        '
        Me.mnuWebsite.Index = 0
        Me.mnuWebsite.Text = "Scrub DNC Website"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 1
        Me.MenuItem11.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 3
        Me.mnuAbout.Text = "About Scrub DNC Pro"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "Scrub DNC Pro Help"
        '
        'frmOne
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(492, 289)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(470, 320)
        Me.Name = "frmOne"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Scrub DNC Pro"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents mnuClearLog As System.Windows.Forms.MenuItem
    Friend WithEvents smallImageList As System.Windows.Forms.ImageList
    Friend WithEvents ActiveLock1 As ActiveLock.NET.ActiveLockNET
    Friend WithEvents FileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents btnAdd As ScrubDNCPro.ImageButton
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents btnRemove As ScrubDNCPro.ImageButton
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lstDNCLists As System.Windows.Forms.ListView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStateDNCList As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewLog As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mnuImport As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As ScrubDNCPro.ProgressStatus
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mnuGetKeyOnline As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRegister As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRegistration As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents Records As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuRemove As System.Windows.Forms.MenuItem
    Friend WithEvents btnScrub As ScrubDNCPro.ImageButton
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents btnBrowse As ScrubDNCPro.ImageButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtListToScrub As System.Windows.Forms.TextBox
    Friend WithEvents mnuDNCInfo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAreaCodes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWebsite As System.Windows.Forms.MenuItem

End Class
