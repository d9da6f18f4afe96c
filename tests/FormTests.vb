Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Win32

Public Class FormTests

    Public Sub New()
        TestFiles.Reset()
    End Sub

    <Fact>
    Public Sub LogWindowShowsEveryLineOfTheLog()
        File.WriteAllText(DataFolder & "scrubbing.log", "first line" & vbCrLf & "second line" & vbCrLf)
        Dim LogForm As New ScrubDNCPro.frmLog
        LogForm.Show()

        Assert.EndsWith(vbCrLf & vbCrLf & "first line" & vbCrLf & "second line" & vbCrLf, LogForm.TextBox1.Text)
        LogForm.Close()
    End Sub

    <Fact>
    Public Sub RemovingAListDeletesItsSettingsAndFiles()
        Directory.CreateDirectory(DataFolder & "DNC")
        File.WriteAllText(DataFolder & "DNC/ohio.212", "2125551234")
        File.WriteAllText(DataFolder & "DNC/texas.713", "7135550100")
        Dim Settings As New XMLSettings.XMLSettings.myXMLSettings("ScrubDNCPro", DataFolder & "ScrubDNCPro.xml")
        Settings.SaveSettingStr("DNC1", "FileName", "/lists/ohio.csv")
        Settings.SaveSettingStr("DNC2", "FileName", "/lists/texas.txt")
        Dim MainForm As New ScrubDNCPro.frmOne
        Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        GetType(ScrubDNCPro.frmOne).GetField("oXMLSettings", Flags).SetValue(MainForm, Settings)

        GetType(ScrubDNCPro.frmOne).GetMethod("RemoveDNCList", Flags).Invoke(MainForm, {"/lists/ohio.csv"})

        Assert.Equal({"DNC2"}, New XMLSettings.XMLSettings.myXMLSettings("ScrubDNCPro", DataFolder & "ScrubDNCPro.xml").GetSectionNames())
        Assert.Equal({DataFolder & "DNC/texas.713"}, Directory.GetFiles(DataFolder & "DNC"))
        MainForm.Dispose()
    End Sub

    <Fact>
    Public Sub WindowComesBackWhereItWasLeft()
        Dim strPath As String = "Software\ScrubDNCPro Tests\" & Guid.NewGuid.ToString
        Dim objForm As New Form
        Dim objState As New ScrubDNCPro.PersistWindowState With {.Parent = objForm, .RegistryPath = strPath}
        AddHandler objState.SaveStateEvent, Sub(sender As Object, key As RegistryKey) key.SetValue("m_data", 12)
        objForm.Show()
        objForm.Bounds = New Rectangle(30, 40, 400, 300)
        objForm.Close()

        Dim objAgain As New Form
        Dim objStateAgain As New ScrubDNCPro.PersistWindowState With {.Parent = objAgain, .RegistryPath = strPath}
        Dim intData As Integer
        AddHandler objStateAgain.LoadStateEvent, Sub(sender As Object, key As RegistryKey) intData = CInt(key.GetValue("m_data", 0))
        objAgain.Show()

        Assert.Equal(New Rectangle(30, 40, 400, 300), objAgain.Bounds)
        Assert.Equal(12, intData)
        objAgain.Close()
        Registry.CurrentUser.DeleteSubKeyTree(strPath)
    End Sub

    <Fact>
    Public Sub IconsAreSharedPerExtension()
        Dim objImages As New ImageList
        Dim objIcons As New ScrubDNCPro.IconListManager(objImages, ScrubDNCPro.IconReader.IconSize.Small)

        Dim intCsv As Integer = objIcons.AddFileIcon("/lists/ohio.csv")
        Dim intTxt As Integer = objIcons.AddFileIcon("/lists/texas.txt")

        Assert.Equal(intCsv, objIcons.AddFileIcon("/other/utah.csv"))
        Assert.NotEqual(intCsv, intTxt)
        Assert.Equal(2, objImages.Images.Count)
    End Sub

    <Fact>
    Public Sub AreaCodeAndStateGridsShowTheShippedTables()
        For Each strName As String In {"areacodes.csv", "states.csv"}
            File.Copy(Path.Combine(DataFolder, "..", "src", strName), DataFolder & strName, True)
        Next
        Dim AreaCodesForm As New ScrubDNCPro.frmAreaCodes
        Dim StatesForm As New ScrubDNCPro.frmStates
        AreaCodesForm.Show()
        StatesForm.Show()

        Dim objCodes As DataTable = CType(AreaCodesForm.dgAreaCodes.DataSource, DataTable)
        Assert.Equal("Area Code", objCodes.Columns(0).ColumnName)
        Assert.Contains(objCodes.Rows.Cast(Of DataRow), Function(objRow) objRow(0).ToString = "212" AndAlso objRow(1).ToString = "New York")
        Dim objStates As DataTable = CType(StatesForm.dgAreaCodes.DataSource, DataTable)
        Assert.Equal(51, objStates.Rows.Count)
        AreaCodesForm.Close()
        StatesForm.Close()
    End Sub

End Class
