''' <summary>
''' xUnit tests that drive the app's forms and printing directly: each starts from TestFiles.Reset,
''' builds a form, uses reflection to inject private fields or call non-public methods, then checks
''' controls, the settings file, data files or the registry.
''' </summary>
Public Class FormTests

    Public Sub New()
        TestFiles.Reset()
    End Sub

    ' Prints on bitmaps, with margins one line high, until the text is done.
    Private Function CountPages(ByVal strText As String) As Integer
        Dim objPrint As New ScrubDNCPro.TextPrint(strText), objPage As Printing.PrintPageEventArgs
        Do
            ' A new PrintPageEventArgs for each page, because HasMorePages is read from it; a
            ' margin height of 15 hundredths leaves room for just one line.
            objPage = New Printing.PrintPageEventArgs(Graphics.FromImage(New Bitmap(850, 1100)), New Rectangle(100, 100, 627, 15), Nothing, Nothing)
            ' OnPrintPage is protected, so it is called through reflection rather than
            ' PrintDocument.Print, which would need a printer.
            GetType(ScrubDNCPro.TextPrint).GetMethod("OnPrintPage", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(objPrint, {objPage})
            CountPages += 1
        Loop While objPage.HasMorePages And CountPages < 100
    End Function

    <Fact>
    Public Sub PrintGoesOverPagesAndWrapsWideLines()
        ' One line per page, so three short lines give three pages.
        Assert.Equal(3, CountPages("first" & vbCrLf & "second" & vbCrLf & "third"))
        ' The 400 x's wrap into several width-sized pieces, each on its own page, so there must be
        ' at least four pages and fewer than the cap.
        Assert.InRange(CountPages("first" & vbCrLf & New String("x"c, 400)), 4, 99)
    End Sub

    <Fact>
    Public Sub RemovingAListDeletesItsSettingsAndFiles()
        ' Two lists, each with one area-code file and one settings section; removing ohio must
        ' drop only DNC1 and ohio.212.
        Directory.CreateDirectory(DataFolder & "DNC")
        File.WriteAllText(DataFolder & "DNC/ohio.212", "")
        File.WriteAllText(DataFolder & "DNC/texas.713", "")
        Dim Settings As New XMLSettings.XMLSettings.myXMLSettings("ScrubDNCPro", DataFolder & "ScrubDNCPro.xml")
        Settings.SaveSettingStr("DNC1", "FileName", "/lists/ohio.csv")
        Settings.SaveSettingStr("DNC2", "FileName", "/lists/texas.txt")
        Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Using MainForm As New ScrubDNCPro.frmOne
            ' oXMLSettings is private, so the test gives the form its own settings object before
            ' calling RemoveDNCList.
            GetType(ScrubDNCPro.frmOne).GetField("oXMLSettings", Flags).SetValue(MainForm, Settings)
            GetType(ScrubDNCPro.frmOne).GetMethod("RemoveDNCList", Flags).Invoke(MainForm, {"/lists/ohio.csv"})
        End Using

        Assert.Equal({"DNC2"}, New XMLSettings.XMLSettings.myXMLSettings("ScrubDNCPro", DataFolder & "ScrubDNCPro.xml").GetSectionNames())
        ' GetFiles joins the folder string it is given with each name, so the expected path is
        ' built the same way.
        Assert.Equal({DataFolder & "DNC/texas.713"}, Directory.GetFiles(DataFolder & "DNC"))
    End Sub

    Private Function ShowForm() As Form
        ShowForm = New Form
        ' The form's Load and Closed handlers hold objState, so it stays alive with the form.
        Dim objState As New ScrubDNCPro.PersistWindowState With {.Parent = ShowForm, .RegistryPath = "Software\ScrubDNCPro Tests"}
        ShowForm.Show()
    End Function

    <Fact>
    Public Sub WindowComesBackWhereItWasLeft()
        ' Deleting the key first makes the first form open with nothing to restore.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\ScrubDNCPro Tests", False)
        With ShowForm()
            .Bounds = New Rectangle(30, 40, 400, 300)
            ' Close raises Closed, which saves these bounds; the next ShowForm reads them back on
            ' Load.
            .Close()
        End With
        Assert.Equal(New Rectangle(30, 40, 400, 300), ShowForm().Bounds)
    End Sub

    <Fact>
    Public Sub AreaCodeAndStateGridsShowTheirTables()
        File.Copy(DataFolder & "../src/areacodes.csv", DataFolder & "areacodes.csv", True)
        ' The second row has a quoted field with a comma inside, and the third ends in an empty
        ' field.
        File.WriteAllLines(DataFolder & "states.csv", {"State,Abbreviation,Source", "New York,NY,""Registry, national""", "Ohio,OH,"})
        Using AreaCodesForm As New ScrubDNCPro.frmAreaCodes, StatesForm As New ScrubDNCPro.frmStates
            AreaCodesForm.Show()
            StatesForm.Show()

            Dim objCodes As DataTable = AreaCodesForm.dgAreaCodes.DataSource
            Assert.Equal("Area Code", objCodes.Columns(0).ColumnName)
            Assert.Contains(objCodes.Rows.Cast(Of DataRow), Function(objRow) objRow(0) = "212" AndAlso objRow(1) = "New York")
            ' The quoted field must come out whole without its quotes, and the empty last field as
            ' an empty string, giving six values.
            Assert.Equal({"New York", "NY", "Registry, national", "Ohio", "OH", ""}, CType(StatesForm.dgStates.DataSource, DataTable).Rows.Cast(Of DataRow).SelectMany(Function(objRow) objRow.ItemArray))
        End Using
    End Sub

    <Fact>
    Public Sub StartupRestoresAnUnchangedListAndReimportsAChangedOne()
        ' texas.txt is recorded below with its real write time, and ohio.txt one minute older than
        ' its file, so only ohio counts as changed and is imported again.
        Dim strPath As String = WriteInput("texas.txt", "7135550101 SMITH", "2145550102 JONES"), strChanged As String = WriteInput("ohio.txt", "2125550101 DOE")
        Dim Settings As New XMLSettings.XMLSettings.myXMLSettings("ScrubDNCPro", DataFolder & "ScrubDNCPro.xml")
        Settings.SaveSettingStr("DNC1", "FileName", strChanged)
        Directory.CreateDirectory(DataFolder & "DNC")
        File.WriteAllText(DataFolder & "DNC/ohio.212", "2125550101" & vbCrLf)
        Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Using MainForm As New ScrubDNCPro.frmOne
            ' The form is never shown, so the test gives it an IconListManager over smallImageList
            ' and its own settings through reflection.
            GetType(ScrubDNCPro.frmOne).GetField("mIconListManager", Flags).SetValue(MainForm, New ScrubDNCPro.IconListManager(MainForm.smallImageList, ScrubDNCPro.IconReader.IconSize.Small))
            GetType(ScrubDNCPro.frmOne).GetField("oXMLSettings", Flags).SetValue(MainForm, Settings)
            ' The type list selects the overload taking a path, three integers, a date and an
            ' integer.
            Dim AddDNCList As Reflection.MethodInfo = GetType(ScrubDNCPro.frmOne).GetMethod("AddDNCList", Flags, Nothing, {GetType(String), GetType(Integer), GetType(Integer), GetType(Integer), GetType(Date), GetType(Integer)}, Nothing)
            ' The last argument is the record count shown, so 1234 appears formatted as "1,234".
            AddDNCList.Invoke(MainForm, {strPath, 0, 10, 34, File.GetLastWriteTime(strPath), 1234})
            ' The timer accepts each dialog that the re-import of ohio.txt opens.
            Using objAnswer As Timer = Answering(Nothing, False)
                AddDNCList.Invoke(MainForm, {strChanged, 0, 10, 15, File.GetLastWriteTime(strChanged).AddMinutes(-1), 1})
            End Using
            ' The re-import's completion handler ends by putting the cursor back.
            Threading.SpinWait.SpinUntil(Function() MainForm.Cursor = Cursors.Default, 10000)

            Assert.Equal({strPath, "1,234"}, MainForm.lstDNCLists.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(objItem) objItem.Text))
            Assert.Equal({strChanged, "1"}, MainForm.lstDNCLists.Items(1).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(objItem) objItem.Text))
        End Using
        Settings = New XMLSettings.XMLSettings.myXMLSettings("ScrubDNCPro", DataFolder & "ScrubDNCPro.xml")
        ' Only one section, naming the changed list, is expected in the settings file, and
        ' ohio.212 must hold just the re-imported number.
        Assert.Equal({strChanged}, Settings.GetSectionNames().Select(Function(strSection) Settings.GetSettingStr(strSection, "FileName", "")))
        Assert.Equal({"2125550101"}, File.ReadAllLines(DataFolder & "DNC/ohio.212"))
    End Sub

    <Fact>
    Public Sub CancellingThePickerChoosesNoCallList()
        ' The timer puts calls.csv into the file box and then presses Cancel in the number picker.
        Using MainForm As New ScrubDNCPro.frmOne, objAnswer As Timer = Answering(WriteInput("calls.csv", "Name,Phone", "Lee,2125550001"), True)
            Dim List As ScrubDNCPro.CallList = Nothing
            ' Cancelling the picker must make OpenFile return False and leave List as Nothing.
            Assert.False(MainForm.OpenFile(List))
            Assert.Null(List)
        End Using
    End Sub

    <Fact>
    Public Sub ResultsOfAnEmptyListShowBothFiles()
        ' Reset left InputFolder empty, so calls.csv does not exist; both output names must still
        ' be derived from it.
        Using ResultsForm As New ScrubDNCPro.frmResults With {.FilePath = InputFolder & "calls.csv"}
            ResultsForm.Show()
            Assert.Equal({InputFolder & "calls_CLEAN.csv", InputFolder & "calls_DNC.csv"}, ResultsForm.ListView1.Items.Cast(Of ListViewItem).Select(Function(objItem) objItem.SubItems(1).Text))
        End Using
    End Sub

    <Fact>
    Public Sub LogEditMenuFollowsTheSelection()
        ' frmLog shows this file, so one line gives it text to select.
        File.WriteAllText(DataFolder & "scrubbing.log", "line")
        Using LogForm As New ScrubDNCPro.frmLog
            LogForm.Show()
            Dim Popup As Reflection.MethodInfo = GetType(MenuItem).GetMethod("OnPopup", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' OnPopup is protected on MenuItem, so reflection raises the Popup that sets Copy and
            ' Cut.
            Popup.Invoke(LogForm.mnuEdit, {EventArgs.Empty})
            ' The loaded text is expected to start out selected.
            Assert.Equal({True, True}, {LogForm.mnuCopy.Enabled, LogForm.mnuCut.Enabled})

            ' With nothing selected, both items must turn off.
            LogForm.TextBox1.SelectionLength = 0
            Popup.Invoke(LogForm.mnuEdit, {EventArgs.Empty})
            Assert.Equal({False, False}, {LogForm.mnuCopy.Enabled, LogForm.mnuCut.Enabled})
        End Using
    End Sub

    <Fact>
    Public Sub IconReaderGivesFileAndFolderIconsOfTheAskedSize()
        ' texas.txt does not exist here; small icons are 16 by 16 and large ones 32 by 32.
        Assert.Equal(New Size(16, 16), New ScrubDNCPro.IconReader().GetFileIcon("texas.txt", ScrubDNCPro.IconReader.IconSize.Small, False).Size)
        Assert.Equal(New Size(32, 32), New ScrubDNCPro.IconReader().GetFolderIcon(ScrubDNCPro.IconReader.IconSize.Large, ScrubDNCPro.IconReader.FolderType.Open).Size)
    End Sub

End Class
