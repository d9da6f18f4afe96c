Imports System.Windows.Forms

' The tests share the program's data folder (tests/, the folder above bin), so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Input files in a folder of their own, and a clean data folder for the program.
''' </summary>
Public Module TestFiles

    Public ReadOnly DataFolder As String = Path.GetDirectoryName(Path.GetDirectoryName(GetType(ScrubDNCPro.CallList).Assembly.Location)) & Path.DirectorySeparatorChar
    Public ReadOnly InputFolder As String = Path.Combine(Path.GetTempPath(), "scrubdncpro-tests")

    ''' <summary>
    ''' Empties the data folder of what the program writes and starts a new input folder.
    ''' </summary>
    Public Sub Reset()
        If Directory.Exists(DataFolder & "DNC") Then Directory.Delete(DataFolder & "DNC", True)
        File.Delete(DataFolder & "scrubbing.log")
        File.Delete(DataFolder & "ScrubDNCPro.xml")
        If Directory.Exists(InputFolder) Then Directory.Delete(InputFolder, True)
        Directory.CreateDirectory(InputFolder)
    End Sub

    Public Function WriteInput(ByVal name As String, ByVal ParamArray lines As String()) As String
        Dim strPath As String = Path.Combine(InputFolder, name)
        File.WriteAllText(strPath, String.Join(vbLf, lines) & vbLf)
        Return strPath
    End Function

    ''' <summary>
    ''' Shows the number picker on the file and takes the number it selects, as frmOne does.
    ''' </summary>
    Public Function PickNumber(ByVal strPath As String) As ScrubDNCPro.CallList
        Dim NumberPicker As New ScrubDNCPro.frmSelectNumber
        NumberPicker.strFilePath = strPath
        NumberPicker.Show()
        NumberPicker.btnOK.PerformClick()
        Dim List As New ScrubDNCPro.CallList(strPath, NumberPicker.intPhoneNumberStart, NumberPicker.intPhoneNumberEnd, NumberPicker.txtSampleData.Text.Length, False)
        NumberPicker.Dispose()
        Return List
    End Function

    ''' <summary>
    ''' Imports a DNC list the way frmOne's AddDNCList does, on this thread, and returns its record count.
    ''' </summary>
    Public Function ImportDNCList(ByVal strPath As String) As Integer
        Dim List As ScrubDNCPro.CallList = PickNumber(strPath)
        Dim intRecords As Integer = -1
        AddHandler List.DetermineFormatComplete, Sub(sender As Object, e As ScrubDNCPro.DNCEventArgs) intRecords = e.Records
        List.DetermineFormat()
        Return intRecords
    End Function

    Public Function ReadLines(ByVal strPath As String) As String()
        Return File.ReadAllLines(strPath)
    End Function

End Module
