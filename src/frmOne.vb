' Main window of a desktop tool that keeps a set of do-not-call lists and checks a chosen call
' list against them. On load it runs a registration and trial check, then reads an XML settings
' file beside the executable and reloads each saved list through the six-argument AddDNCList. New
' lists arrive through the file dialog or a drop and pass through frmSelectNumber, which supplies
' the phone number start, end and a sample length. CallList.DetermineFormat then counts the list's
' records on a background thread, and OnDetermineFormatComplete writes that count back as
' TotalLength. intDNCLoading counts imports still running, and the form is re-enabled only when it
' returns to zero. Scrubbing runs ListToScrub.Scrub on a new thread and reports through
' OnReportStatus and OnScrubComplete.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Reflection.Assembly
Imports XMLSettings.XMLSettings

Partial Public Class frmOne

    ''' <summary>
    ''' Entry point. The single-threaded apartment is needed by the common file dialogs and by the
    ''' OLE file drag-and-drop that the list view accepts.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New frmOne)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

        'Setup persistence
        m_windowState = New PersistWindowState
        ' PersistWindowState gets its owner form and registry location here. LoadState and
        ' SaveState are then hooked so that m_data is read from and written to that key.
        m_windowState.Parent = Me
        m_windowState.RegistryPath = "Software\Example Vendor\Scrub DNC Pro"
        AddHandler m_windowState.LoadStateEvent, AddressOf LoadState
        AddHandler m_windowState.SaveStateEvent, AddressOf SaveState

        ' btnScrub_Click has no Handles clause, so this is its only wiring. Adding a Handles
        ' clause as well would run a scrub twice per click.
        AddHandler btnScrub.Click, AddressOf btnScrub_Click
    End Sub

    ''' <summary>
    ''' Folder of the running executable, with a trailing separator so that file names can be
    ''' appended directly.
    ''' </summary>
    Private CodeBase As String
    Private oXMLSettings As myXMLSettings

    ''' <summary>
    ''' Number of background imports started but not yet finished. The interactive AddDNCList
    ''' overloads raise it, and OnDetermineFormatComplete lowers it.
    ''' </summary>
    Private intDNCLoading As Integer = 0
    ''' <summary>
    ''' Last remaining-time estimate shown, in seconds. OnReportStatus uses it to keep the displayed
    ''' estimate from going up. Zero means no earlier value.
    ''' </summary>
    Private intLastTime As Integer = 0

    ''' <summary>
    ''' The call list to be scrubbed. OpenFile replaces it through its ByRef parameter, and it is
    ''' Nothing until a file has been chosen.
    ''' </summary>
    Private ListToScrub As CallList

    Private mIconListManager As ScrubDNCPro.IconListManager
    ''' <summary>
    ''' CallList objects for the imported do-not-call lists, in the order they were added.
    ''' </summary>
    Private mDNCLists As ArrayList = New ArrayList

    Private m_windowState As ScrubDNCPro.PersistWindowState
    ''' <summary>
    ''' Value that round-trips through the registry in LoadState and SaveState.
    ''' </summary>
    Private m_data As Integer = 34

    Private Sub frmOne_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Check registration
            'make sure trail period is not up
            If ActiveLock1.RegisteredUser = False Then
                ' Unregistered users get the registration dialog first. The check is repeated
                ' afterwards because the dialog can change the registration state.
                ShowRegistration()
                If ActiveLock1.RegisteredUser = False Then
                    'Not registered
                    If ActiveLock1.UsedDays > 7 Then
                        MessageBox.Show("Your 7 day evaluation period has expired, please register Scrub DNC Pro.", "Trial Version Expired", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Me.Close()
                        Exit Sub
                    End If
                    ' A last-run date later than the current time also closes the form.
                    If ActiveLock1.LastRunDate > Now Then
                        MessageBox.Show("Your clock appears to have been set back, please register Scrub DNC Pro.", "Clock Changed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If
            'End Of Registration Stuff

            Me.btnAdd.SetImage(CType(btnAdd.Image, Bitmap))
            Me.btnRemove.SetImage(CType(btnRemove.Image, Bitmap))
            Me.btnScrub.SetImage(CType(btnScrub.Image, Bitmap))
            Me.btnBrowse.SetImage(CType(btnBrowse.Image, Bitmap))

            Me.btnAdd.ImageAlign = ContentAlignment.MiddleLeft
            Me.btnRemove.ImageAlign = ContentAlignment.MiddleLeft
            Me.btnScrub.ImageAlign = ContentAlignment.MiddleLeft
            Me.btnBrowse.ImageAlign = ContentAlignment.MiddleLeft

            mIconListManager = New ScrubDNCPro.IconListManager(smallImageList, ScrubDNCPro.IconReader.IconSize.Small)
            lstDNCLists.SmallImageList = smallImageList

            'Load Settings from XML
            Dim Asm As AssemblyInfo = New AssemblyInfo

            CodeBase = Replace(Replace(Replace(Replace(Asm.CodeBase, "file:///", ""), "/bin", ""), "" & Asm.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)
            ' The settings file is named after the assembly, with an .xml extension, and sits in
            ' that folder.
            oXMLSettings = New myXMLSettings(Asm.AsmName, CodeBase & Asm.AsmName & ".xml")

            Dim SectionName As String, SectionNames As String()
            Try
                SectionNames = oXMLSettings.GetSectionNames
                For Each SectionName In SectionNames
                    ' TotalLength is written only by OnDetermineFormatComplete once a background
                    ' count finishes. A value below 1 therefore marks an import that never
                    ' completed, and RemoveDNCList drops its section and its files in the DNC
                    ' folder.
                    If oXMLSettings.GetSettingInt(SectionName, "TotalLength", 0) < 1 Then
                        'List was not properly imported
                        MessageBox.Show("The following file does not appear to have been completely imported:" & vbCrLf & vbCrLf & oXMLSettings.GetSettingStr(SectionName, "FileName", "") & vbCrLf & vbCrLf & "You may wish to try importing this file again.", "Import Incomplete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        RemoveDNCList(oXMLSettings.GetSettingStr(SectionName, "FileName", ""))
                    Else
                        ' The saved DateModified text is passed to a Date parameter, so Visual
                        ' Basic converts it implicitly. The saved TotalLength is used as the
                        ' displayed count instead of recounting.
                        AddDNCList(oXMLSettings.GetSettingStr(SectionName, "FileName", ""), _
                                   oXMLSettings.GetSettingInt(SectionName, "PhoneStart", 0), _
                                   oXMLSettings.GetSettingInt(SectionName, "PhoneEnd", 0), _
                                   oXMLSettings.GetSettingInt(SectionName, "SampleLength", 0), _
                                   oXMLSettings.GetSettingStr(SectionName, "DateModified", ""), _
                                   oXMLSettings.GetSettingInt(SectionName, "TotalLength", 0))
                    End If
                Next SectionName
            Catch
                ' A failure while reading sections only shows the error. Loading continues, and
                ' the Scrub button state is still set below.
                MessageBox.Show(Err.Description, "Error Loading Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            ' Scrubbing needs at least one do-not-call list and a chosen call list. EnableForm and
            ' RemoveDNCList apply the same rule.
            If lstDNCLists.Items.Count > 0 AndAlso txtListToScrub.Text.Length > 0 Then
                Me.btnScrub.Enabled = True
            Else
                Me.btnScrub.Enabled = False
            End If

        Catch
            ' Any other startup failure closes the main form, which ends the message loop started
            ' in Main.
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Error Starting Scrub DNC Pro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Only configures and shows the shared dialog. The import itself happens in
    ''' OpenFileDialog1_FileOk, which fires only when the user confirms a file, so the ShowDialog
    ''' result is not checked here. mnuImport_Click also runs this handler.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            With OpenFileDialog1
                .Multiselect = False
                .CheckFileExists = True
                .ValidateNames = True
                .Filter = "Suggested Types (*.txt,*.csv,nwdnc)|*.txt;*.csv;*==|Comma Delimited Files (*.csv)|*.csv|Nationwide DNC Lists|*==|Text Files (*.txt)|*.txt|All files|*.*"
                .Title = "Call List Wizard - Step 1 of 2"

                .ShowDialog()
            End With
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Error Adding List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Try
            ' Runs the interactive one-argument overload, which asks for the phone number position
            ' and starts a background count.
            AddDNCList(OpenFileDialog1.FileName)
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Error Adding List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    Private Sub lstDNCLists_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDNCLists.SelectedIndexChanged
        Try
            ' Remove, as a button or menu item, is enabled only while an item is selected.
            If lstDNCLists.SelectedIndices.Count > 0 Then
                Me.btnRemove.Enabled = True
                Me.mnuRemove.Enabled = True
            Else
                Me.btnRemove.Enabled = False
                Me.mnuRemove.Enabled = False
            End If
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Error Selecting List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Try
            ' Only the first selected item is removed. It goes from the list view first, and then
            ' its saved section and files are removed.
            If lstDNCLists.SelectedIndices(0) > -1 Then
                ' Read the item text before RemoveAt, since the removal takes the item away.
                ' RemoveDNCList then sets Scrub from the lists that are left.
                Dim strFileName As String = lstDNCLists.SelectedItems(0).Text
                lstDNCLists.Items.RemoveAt(lstDNCLists.SelectedIndices(0))
                RemoveDNCList(strFileName)
            End If
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Error Removing List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Only the first path of a multi-file drop is imported.
    ''' </summary>
    Private Sub lstDNCLists_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstDNCLists.DragDrop
        Dim strFiles As String()
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                strFiles = e.Data.GetData(DataFormats.FileDrop)
                AddDNCList(strFiles(0).ToString)
            End If
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Error Adding List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    Private Sub lstDNCLists_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstDNCLists.DragEnter
        Try
            ' Offering Copy only for file drops makes anything else show the no-drop cursor.
            ' DragDrop then checks the format again.
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every file in the DNC subfolder of the program folder whose base name matches the
    ''' list's base name, whatever its extension. It then deletes each settings section whose
    ''' FileName equals the given path. For "C:\Lists\north.csv", FileIndex is 8 and ExtensionIndex
    ''' is 14. Substring(9, 5) gives "north", so the search pattern is "north.*".
    ''' </summary>
    Private Function RemoveDNCList(ByVal nFileName As String) As Boolean
        Try
            Dim Asm As AssemblyInfo = New AssemblyInfo
            ' Local copy built the same way as the CodeBase field, which it hides inside this
            ' method.
            Dim CodeBase As String = Replace(Replace(Replace(Replace(Asm.CodeBase, "file:///", ""), "/bin", ""), "" & Asm.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)
            Dim FileList As String()

            Dim FileIndex As Integer = nFileName.LastIndexOf(IO.Path.DirectorySeparatorChar)
            Dim ExtensionIndex As Integer = nFileName.LastIndexOf(".")
            ' With no dot in the name, the whole text after the last folder separator becomes the
            ' base name. With no separator, FileIndex is -1 and the name starts at 0.
            If ExtensionIndex = -1 Then ExtensionIndex = nFileName.Length
            'Remove from xml
            Dim strDNCPath As String = CodeBase & "DNC" & IO.Path.DirectorySeparatorChar
            Dim strName As String = nFileName.Substring(FileIndex + 1, (ExtensionIndex - FileIndex - 1))
            ' Files are matched by base name alone, not by the folder the list came from.
            FileList = IO.Directory.GetFiles(strDNCPath, strName & ".*")
            Dim File As String
            For Each File In FileList
                IO.File.Delete(File)
            Next File

            ' Every matching section is deleted, not just the first, so repeated entries for the
            ' same path are all removed.
            For Each SectionName As String In oXMLSettings.GetSectionNames
                If oXMLSettings.GetSettingStr(SectionName, "FileName", "") = nFileName Then oXMLSettings.DeleteSection(SectionName)
            Next
            ' Replaces the settings object with a new one over the same file after the deletions.
            oXMLSettings = New myXMLSettings(Asm.AsmName, CodeBase & "" & Asm.AsmName & ".xml")
            If lstDNCLists.Items.Count > 0 AndAlso txtListToScrub.Text.Length > 0 Then
                Me.btnScrub.Enabled = True
            Else
                Me.btnScrub.Enabled = False
            End If
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Error Removing DNC List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Function

    ''' <summary>
    ''' Interactive import. The duplicate check compares exact path text against the list view
    ''' items. Cancelling the phone number picker returns False and leaves the list view, settings
    ''' and counter untouched.
    ''' </summary>
    Private Function AddDNCList(ByVal nFileName As String) As Boolean
        Try
            For Each i As ListViewItem In lstDNCLists.Items
                If i.Text = nFileName Then
                    'File has already been imported
                    MessageBox.Show("The following file has already been imported:" & vbCrLf & vbCrLf & nFileName & vbCrLf & vbCrLf & "If you wish to re-import it, please remove the old one first.", "File Already Imported", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Next

            Dim NumberPicker As frmSelectNumber
            NumberPicker = New frmSelectNumber
            NumberPicker.strFilePath = nFileName
            ' Shown modally, so its start, end and sample values are ready when it closes.
            NumberPicker.ShowDialog(Me)

            If NumberPicker.DialogResult = DialogResult.Cancel Then
                NumberPicker.Dispose()
                Return False
            End If

            StatusBarPanel1.Text = "   Importing DNC List..."
            DisableForm()

            ' Raised before the thread starts, so a fast completion cannot bring the counter to
            ' zero while this import is still being set up.
            intDNCLoading += 1

            ' The item is added before the CallList is built so that Count - 1 is its index.
            ' OnDetermineFormatComplete later uses that index to add the record-count column.
            lstDNCLists.Items.Add(nFileName.ToString, mIconListManager.AddFileIcon(nFileName.ToString))

            Dim List As CallList
            List = New CallList(nFileName, NumberPicker.intPhoneNumberStart, NumberPicker.intPhoneNumberEnd, NumberPicker.txtSampleData.Text.Length, False)
            List.Index = lstDNCLists.Items.Count - 1

            '*Load Settings from XML
            Dim SectionNames As String(), SectionName As String, intSettingSection As Integer
            Dim intSettingSectionInt As Integer = 0

            SectionNames = oXMLSettings.GetSectionNames
            For Each SectionName In SectionNames
                ' Section names are taken as "DNC" followed by digits, and Substring(3) strips the
                ' prefix. With sections DNC1 and DNC4 the new section becomes DNC5; with none, the
                ' zero default gives DNC1. A name that is not in this form makes CInt throw, which
                ' lands in the Catch.
                intSettingSectionInt = CInt(SectionName.Substring(3, SectionName.Length - 3))
                If intSettingSectionInt > intSettingSection Then
                    intSettingSection = intSettingSectionInt
                End If
            Next
            intSettingSection += 1
            ' Carried on the CallList so the completion event can name the section where
            ' TotalLength belongs.
            List.SettingsIndex = intSettingSection

            ' Stored as text, which drops fractional seconds. The reload overloads allow one
            ' second of slack for this when comparing write times.
            Dim strDateModified As String = CStr(IO.File.GetLastWriteTime(nFileName))

            ' Handlers are attached before the thread starts, so the completion and progress
            ' events cannot be raised with nobody listening.
            AddHandler List.DetermineFormatComplete, AddressOf OnDetermineFormatComplete
            AddHandler List.ReportStatus, AddressOf OnReportStatus
            StatusBar1.ProgressBarVisible = True
            Me.Cursor = Cursors.WaitCursor

            ' Start Thread
            Dim thrDNC As New System.Threading.Thread(AddressOf List.DetermineFormat)

            mDNCLists.Add(List)
            ' TotalLength is left out on purpose. It is written only when the count completes, and
            ' startup uses its absence to detect an unfinished import.
            oXMLSettings.SaveSettingStr("DNC" & CStr(intSettingSection), "FileName", nFileName)
            oXMLSettings.SaveSettingInt("DNC" & CStr(intSettingSection), "PhoneStart", NumberPicker.intPhoneNumberStart)
            oXMLSettings.SaveSettingInt("DNC" & CStr(intSettingSection), "PhoneEnd", NumberPicker.intPhoneNumberEnd)
            oXMLSettings.SaveSettingInt("DNC" & CStr(intSettingSection), "SampleLength", NumberPicker.txtSampleData.Text.Length)
            oXMLSettings.SaveSettingStr("DNC" & CStr(intSettingSection), "DateModified", strDateModified)

            ' The picker is disposed only after its values have been read into the CallList and
            ' the settings.
            NumberPicker.Dispose()

            thrDNC.Start()
            Return True
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Error Adding List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reimports a list with known phone number settings on a background thread, without the picker
    ''' and without creating a settings section.
    ''' </summary>
    Private Function AddDNCList(ByVal nFileName As String, ByVal nPhoneStart As Integer, ByVal nPhoneEnd As Integer, ByVal nSampleLength As Integer, ByVal nDateModified As Date) As Boolean
        Try
            For Each i As ListViewItem In lstDNCLists.Items
                If i.Text = nFileName Then
                    'File has already been imported
                    MessageBox.Show("The following file has already been imported:" & vbCrLf & vbCrLf & nFileName & vbCrLf & vbCrLf & "If you wish to re-import it, please remove the old one first.", "File Already Imported", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Next

            ' A file written more than one second after the saved time counts as changed. With a
            ' saved time of 10:00:00, a write time of 10:00:00.8 passes, but 10:00:02 does not.
            If IO.File.GetLastWriteTime(nFileName) > nDateModified.AddSeconds(1) Then
                'File modified since setting was done
                MessageBox.Show("The following file has been modified since last time, please re-highlight the phone number:" & vbCrLf & nFileName, "File Changed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The old section and files are removed first, so the interactive overload's
                ' duplicate and section-number logic starts clean. It then asks for the phone
                ' number again and writes a new section.
                RemoveDNCList(nFileName)
                Return AddDNCList(nFileName)
            End If

            StatusBarPanel1.Text = "   Importing DNC List..."
            DisableForm()

            intDNCLoading += 1

            lstDNCLists.Items.Add(nFileName.ToString, mIconListManager.AddFileIcon(nFileName.ToString))

            Dim List As CallList
            List = New CallList(nFileName, nPhoneStart, nPhoneEnd, nSampleLength, False)
            List.Index = lstDNCLists.Items.Count - 1

            AddHandler List.DetermineFormatComplete, AddressOf OnDetermineFormatComplete
            AddHandler List.ReportStatus, AddressOf OnReportStatus
            StatusBar1.ProgressBarVisible = True
            Me.Cursor = Cursors.WaitCursor

            ' Start Thread
            Dim thrDNC As New System.Threading.Thread(AddressOf List.DetermineFormat)

            mDNCLists.Add(List)

            thrDNC.Start()
            Return True
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Error Adding List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Function

    ''' <summary>
    ''' Startup reload runs on the calling thread and does not change intDNCLoading or add event
    ''' handlers. The record count shown comes from the saved nTotalLength, not from a new
    ''' count.
    ''' </summary>
    Private Function AddDNCList(ByVal nFileName As String, ByVal nPhoneStart As Integer, ByVal nPhoneEnd As Integer, ByVal nSampleLength As Integer, ByVal nDateModified As Date, ByVal nTotalLength As Integer) As Boolean
        Try
            For Each i As ListViewItem In lstDNCLists.Items
                If i.Text = nFileName Then
                    'File has already been imported
                    MessageBox.Show("The following file has already been imported:" & vbCrLf & vbCrLf & nFileName & vbCrLf & vbCrLf & "If you wish to re-import it, please remove the old one first.", "File Already Imported", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Next
            ' A list whose file has gone is dropped from the settings, so it is not offered again
            ' on the next start.
            If Not IO.File.Exists(nFileName) Then
                MessageBox.Show("The following DNC List could not be found:" & vbCrLf & vbCrLf & nFileName & vbCrLf & vbCrLf & "Please re-import it if necessary.", "File Not Found", MessageBoxButtons.OK, MessageBoxIcon.Information)
                RemoveDNCList(nFileName)
                Return False
            End If
            If IO.File.GetLastWriteTime(nFileName) > nDateModified.AddSeconds(1) Then
                'File modified since setting was done
                MessageBox.Show("The following file has been modified since last time, please re-highlight the phone number:" & vbCrLf & nFileName, "File Changed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                RemoveDNCList(nFileName)
                Return AddDNCList(nFileName)
            End If

            ' Disables the form for the synchronous count below. EnableForm runs afterwards only
            ' if no background import is pending.
            DisableForm()

            lstDNCLists.Items.Add(nFileName.ToString, mIconListManager.AddFileIcon(nFileName.ToString))

            Dim List As CallList
            List = New CallList(nFileName, nPhoneStart, nPhoneEnd, nSampleLength, True)
            List.Index = lstDNCLists.Items.Count - 1
            ' Runs on the calling thread, so the form is busy until the format is read.
            List.DetermineFormat()

            mDNCLists.Add(List)

            ' The list item's index equals List.Index because the item was added just above.
            lstDNCLists.Items(List.Index).SubItems.Add(FormatNumber(nTotalLength, 0, TriState.False, TriState.False, TriState.True))

            ' An import still running in the background re-enables the form when it completes.
            If intDNCLoading = 0 Then EnableForm()
            Return True
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Error Adding List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try

    End Function

    ''' <summary>
    ''' Receives the end of a background count. It adds the formatted record count to the list item
    ''' at e.Index and saves TotalLength in section DNC plus e.SettingsIndex, which marks the import
    ''' as complete for the next start. The form is re-enabled only when the last outstanding import
    ''' finishes, but the progress bar and cursor are reset on every completion.
    ''' </summary>
    Private Sub OnDetermineFormatComplete(ByVal sender As Object, _
        ByVal e As DNCEventArgs)
        Try
            lstDNCLists.Items(e.Index).SubItems.Add(FormatNumber(e.Records, 0, TriState.False, TriState.False, TriState.True))
            oXMLSettings.SaveSettingInt("DNC" & CStr(e.SettingsIndex), "TotalLength", e.Records)
            intDNCLoading -= 1
            If intDNCLoading = 0 Then
                StatusBarPanel1.Text = "   Ready..."
                EnableForm()
            End If
            StatusBar1.progressBar.Value = 0
            StatusBar1.ProgressBarVisible = False
            Me.Cursor = Cursors.Default
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Error Determining List Format", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Restores the form, then shows frmResults modally with the clean and do-not-call counts from
    ''' the event and the scrubbed list's path and length.
    ''' </summary>
    Private Sub OnScrubComplete(ByVal sender As Object, _
        ByVal e As ScrubEventArgs)
        Try
            StatusBarPanel1.Text = "   Ready..."
            EnableForm()
            StatusBar1.progressBar.Value = 0
            StatusBar1.ProgressBarVisible = False
            Me.Cursor = Cursors.Default

            'Show Results
            Dim ResultPicker As frmResults
            ResultPicker = New frmResults
            ResultPicker.FilePath = ListToScrub.FilePath
            ResultPicker.Clean = e.Clean
            ResultPicker.DNC = e.DNC
            ResultPicker.Length = ListToScrub.Length
            ResultPicker.ShowDialog(Me)
            ResultPicker.Dispose()

            ' btnScrub_Click attaches this handler on every scrub, so detaching it here leaves at
            ' most one per run.
            RemoveHandler ListToScrub.ScrubComplete, AddressOf OnScrubComplete
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Error Determining List Format", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' PercentComplete is a fraction from 0 to 1 and is scaled by 100 for the bar and the text. Any
    ''' error while updating the status is ignored.
    ''' </summary>
    Private Sub OnReportStatus(ByVal sender As Object, _
        ByVal e As StatusEventArgs)
        Try
            Dim intEstTimeRemaining As Integer
            intEstTimeRemaining = e.TimeRemaining
            StatusBar1.progressBar.Value = CInt(100 * e.PercentComplete)
            ' AndAlso binds tighter than OrElse, so this reads as PercentComplete < 0.05 OrElse
            ' (TimeRemaining = 0 AndAlso PercentComplete < 0.01).
            If e.PercentComplete < 0.05 OrElse e.TimeRemaining = 0 AndAlso e.PercentComplete < 0.01 Then
                StatusBarPanel1.Text = "   " & CInt(100 * e.PercentComplete) & "% Complete, Calculating Time Remaining..."
            Else
                ' Keeps the shown estimate from going up. If the last value was 90 and the new
                ' estimate is 120, 90 is shown.
                If intEstTimeRemaining > intLastTime AndAlso intLastTime > 0 Then
                    intEstTimeRemaining = intLastTime
                End If
                Dim strTimeRemaining As String
                If intEstTimeRemaining < 60 Then
                    strTimeRemaining = intEstTimeRemaining.ToString & " Seconds"
                Else
                    ' The / operator divides as floating point, so Math.Floor gives the whole
                    ' minutes. For 125 seconds this shows "2 Minutes 5 Seconds".
                    strTimeRemaining = Math.Floor(intEstTimeRemaining / 60).ToString & " Minutes " & (intEstTimeRemaining Mod 60).ToString & " Seconds"
                End If
                StatusBarPanel1.Text = "   " & CInt(100 * e.PercentComplete) & "% Complete, " & strTimeRemaining & " Remaining..."
            End If
            ' Saves the clamped value, not the raw estimate, as the baseline for the next report.
            intLastTime = intEstTimeRemaining
        Catch
        End Try
    End Sub

    Private Sub ShowRegistration()
        Try
            ' Registered users reach the other branch only from the Register menu. At load, this
            ' method is called only when the user is not registered.
            If ActiveLock1.RegisteredUser = False Then
                Dim RegisterForm As frmRegister
                RegisterForm = New frmRegister
                RegisterForm.ShowDialog(Me)
                RegisterForm.Dispose()
            Else
                MessageBox.Show("Thank you for registering this copy of Scrub DNC Pro.", "Thank You!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.  Scrub DNC Pro will now exit.", "Registration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' OpenFile replaces ListToScrub through ByRef only when it returns True, so a cancel keeps
        ' the previous list and labels.
        If OpenFile(ListToScrub) Then
            txtListToScrub.Text = ListToScrub.FilePath
            Label3.Text = "List contains " & FormatNumber(ListToScrub.Length, 0, TriState.False, TriState.False, TriState.True) & " numbers."
            ' Enabled as soon as at least one do-not-call list exists, because a call list has
            ' just been chosen.
            Me.btnScrub.Enabled = lstDNCLists.Items.Count > 0
        End If
    End Sub

    ''' <summary>
    ''' Handlers are attached before the thread starts. Call is needed to use a member of a New
    ''' expression as a statement.
    ''' </summary>
    Private Sub btnScrub_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        StatusBarPanel1.Text = "   Scrubbing List..."
        DisableForm()
        AddHandler ListToScrub.ScrubComplete, AddressOf OnScrubComplete
        AddHandler ListToScrub.ReportStatus, AddressOf OnReportStatus
        StatusBar1.ProgressBarVisible = True
        Call New System.Threading.Thread(AddressOf ListToScrub.Scrub).Start()
    End Sub

    ''' <summary>
    ''' Replaces the caller's CallList with the newly chosen file. Returns False only when the
    ''' file dialog or the phone number picker is cancelled.
    ''' </summary>
    Public Function OpenFile(ByRef CallList As CallList) As Boolean
        Dim FileDlg As OpenFileDialog
        FileDlg = New OpenFileDialog
        With FileDlg
            .Multiselect = False
            .CheckFileExists = True
            .ValidateNames = True
            .Filter = "Suggested Types (*.txt,*.csv,nwdnc)|*.txt;*.csv;*==|Comma Delimited Files (*.csv)|*.csv|Nationwide DNC Lists|*==|Text Files (*.txt)|*.txt|All files|*.*"
            .Title = "Call List Wizard - Step 1 of 2"

        End With
        ' Any dialog result other than Cancel goes on to the phone number picker.
        If FileDlg.ShowDialog <> DialogResult.Cancel Then
            Dim NumberPicker As frmSelectNumber
            NumberPicker = New frmSelectNumber
            NumberPicker.strFilePath = FileDlg.FileName
            NumberPicker.ShowDialog(Me)
            If NumberPicker.DialogResult = DialogResult.Cancel Then
                NumberPicker.Dispose()
                Return False
            End If
            Me.Cursor = Cursors.WaitCursor
            CallList = New CallList(NumberPicker.strFilePath, NumberPicker.intPhoneNumberStart, NumberPicker.intPhoneNumberEnd, NumberPicker.txtSampleData.Text.Length, False)
            CallList.DoNotImport = True
            ' Counts the chosen file synchronously under the wait cursor, so its Length is
            ' available as soon as this returns.
            CallList.DetermineFormat()
            Me.Cursor = Cursors.Default
            NumberPicker.Dispose()
            ' txtListToScrub still holds the previous path here, because btnBrowse_Click updates
            ' it after this returns.
            If txtListToScrub.Text.Length > 0 Then Me.btnScrub.Enabled = True
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Blocks every action that starts or changes an import or scrub while one is running. The list
    ''' view itself stays usable.
    ''' </summary>
    Public Sub DisableForm()
        Me.Cursor = Cursors.WaitCursor
        btnAdd.Enabled = False
        btnBrowse.Enabled = False
        mnuImport.Enabled = False
        btnRemove.Enabled = False
        mnuRemove.Enabled = False
        btnScrub.Enabled = False
    End Sub

    ''' <summary>
    ''' Recomputes each control from current state using the same rules as the selection-change
    ''' handler and startup, instead of restoring earlier values.
    ''' </summary>
    Public Sub EnableForm()
        btnAdd.Enabled = True
        btnBrowse.Enabled = True
        mnuImport.Enabled = True
        If lstDNCLists.SelectedIndices.Count > 0 Then
            btnRemove.Enabled = True
            mnuRemove.Enabled = True
        Else
            btnRemove.Enabled = False
            mnuRemove.Enabled = False
        End If
        If lstDNCLists.Items.Count > 0 AndAlso txtListToScrub.Text.Length > 0 Then
            btnScrub.Enabled = True
        Else
            btnScrub.Enabled = False
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LoadState(ByVal sender As Object, ByVal key As Microsoft.Win32.RegistryKey)
        ' The current value is the default when the registry has no entry yet.
        m_data = CInt(key.GetValue("m_data", m_data))
    End Sub

    Private Sub SaveState(ByVal sender As Object, ByVal key As Microsoft.Win32.RegistryKey)
        key.SetValue("m_data", m_data)
    End Sub

    Private Sub mnuWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWebsite.Click
        Try
            ' Passing a web address to Process.Start opens it in the default browser.
            System.Diagnostics.Process.Start("http://www.vendor.example")
        Catch
            MessageBox.Show("Could not launch web browser, please visit http://www.vendor.example", "Error Launching Web Browser", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Try
            Dim AboutForm As frmAbout
            AboutForm = New frmAbout
            AboutForm.ShowDialog(Me)
            AboutForm.Dispose()
        Catch
            MessageBox.Show(Err.Description, "About Scrub DNC Pro Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click
        ' Shares the button's dialog setup. The import still runs through OpenFileDialog1_FileOk.
        btnAdd_Click(sender, e)
    End Sub

    Private Sub mnuRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegister.Click
        ShowRegistration()
    End Sub

    Private Sub mnuRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
        ' Runs the button handler, so it follows the same removal path.
        btnRemove_Click(sender, e)
    End Sub

    Private Sub mnuGetKeyOnline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGetKeyOnline.Click
        ' Opens the online registration page with ActiveLock1.SoftwareCode appended as a query
        ' value.
        System.Diagnostics.Process.Start("https://secure.vendor.example/Register/Register.aspx?akey=" & ActiveLock1.SoftwareCode)
    End Sub

    Private Sub mnuViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewLog.Click
        Try
            'View Log File
            Dim Asm As AssemblyInfo = New AssemblyInfo
            Dim CodeBase As String = Replace(Replace(Replace(Replace(Asm.CodeBase, "file:///", ""), "/bin", ""), "" & Asm.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)
            ' The log file is scrubbing.log in the program folder. If the file does not exist, it
            ' is reported as empty and frmLog is not opened.
            If IO.File.Exists(CodeBase & "scrubbing.log") Then
                Dim LogForm As frmLog
                LogForm = New frmLog
                LogForm.ShowDialog(Me)
                LogForm.Dispose()
            Else
                MessageBox.Show("Your log file is currently empty.", "Log Empty", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.", "Error Viewing Log File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuClearLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearLog.Click
        Try
            Dim Response As DialogResult
            Response = MessageBox.Show("Are you sure you wish to clear your log file?" & vbCrLf & "Clicking ""Yes"" will permanantly delete your log file.", "Clear Log?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If Response = DialogResult.Yes Then
                Dim Asm As AssemblyInfo = New AssemblyInfo
                Dim CodeBase As String = Replace(Replace(Replace(Replace(Asm.CodeBase, "file:///", ""), "/bin", ""), "" & Asm.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)
                ' Runs only after the user confirms. File.Delete does not throw when the file is
                ' already missing.
                IO.File.Delete(CodeBase & "scrubbing.log")
            End If
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Example Vendor by calling (555) 010-0199.", "Error Clearing Log File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub mnuStateDNCList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStateDNCList.Click
        Dim StatesForm As frmStates
        StatesForm = New frmStates
        StatesForm.ShowDialog(Me)
        StatesForm.Dispose()
    End Sub

    Private Sub mnuAreaCodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAreaCodes.Click
        Dim AreaCodesForm As frmAreaCodes
        AreaCodesForm = New frmAreaCodes
        AreaCodesForm.ShowDialog(Me)
        AreaCodesForm.Dispose()
    End Sub

    Private Sub StatusBar1_PanelClick(ByVal sender As Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs) Handles StatusBar1.PanelClick

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim Asm As AssemblyInfo = New AssemblyInfo
        Dim CodeBase As String = Replace(Replace(Replace(Replace(Asm.CodeBase, "file:///", ""), "/bin", ""), "" & Asm.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)
        ' The help file, ProHelp.chm, is expected in the program folder derived from the code
        ' base.
        System.Windows.Forms.Help.ShowHelp(Me, CodeBase & "ProHelp.chm")
    End Sub
End Class
