Public Class ScrubTests

    Public Sub New()
        TestFiles.Reset()
    End Sub

    ''' <summary>
    ''' Chooses the call list as frmOne.OpenFile does and scrubs it on this thread.
    ''' </summary>
    Private Function Scrub(ByVal strPath As String) As ScrubDNCPro.ScrubEventArgs
        Dim List As ScrubDNCPro.CallList = PickNumber(strPath)
        List.DoNotImport = True
        List.DetermineFormat()
        Dim objResult As ScrubDNCPro.ScrubEventArgs = Nothing
        AddHandler List.ScrubComplete, Sub(sender As Object, e As ScrubDNCPro.ScrubEventArgs) objResult = e
        List.Scrub()
        Return objResult
    End Function

    <Fact>
    Public Sub ScrubSplitsTheListIntoCleanAndDNCFilesOrderedByNumber()
        ImportDNCList(WriteInput("east.csv", "Name,Phone", "A,2125550002", "B,3105550001"))
        ImportDNCList(WriteInput("west.txt", "3105550003 X", "2125550009 Y"))
        Dim strPath As String = WriteInput("calls.csv", "Name,Phone,Note", "Pat,3105550003,b", "Lee,2125550001,a", "Kim,2125550002,c", "Ray,3105550004,d", "Sue,2125550009,e")

        Dim objResult As ScrubDNCPro.ScrubEventArgs = Scrub(strPath)

        Assert.Equal(2, objResult.Clean)
        Assert.Equal(3, objResult.DNC)
        Dim strNotice As String = ReadLines(Path.Combine(InputFolder, "calls_CLEAN.csv")).Last
        Assert.Equal({"Name,Phone,Note", "Lee,2125550001,a", "Ray,3105550004,d", strNotice}, ReadLines(Path.Combine(InputFolder, "calls_CLEAN.csv")))
        Assert.Equal({"Name,Phone,Note", "Kim,2125550002,c", "Sue,2125550009,e", "Pat,3105550003,b", strNotice}, ReadLines(Path.Combine(InputFolder, "calls_DNC.csv")))
        Assert.Contains("TRIAL VERSION", strNotice)

        Dim strLog As String = File.ReadAllText(DataFolder & "scrubbing.log")
        Assert.Contains("Area code 212 in ""calls"" was compared against ""east""", strLog)
        Assert.Contains("Area code 310 in ""calls"" was compared against ""west""", strLog)
        Assert.Contains("2 clean numbers were saved to ""calls_CLEAN"" and 3 DNC numbers were saved to ""calls_DNC"" of 5 total numbers.", strLog)
    End Sub

    <Fact>
    Public Sub TrialScrubWritesTheFirstHundredLinesAndCountsAll()
        ImportDNCList(WriteInput("dnc.txt", "2125550000", "2125550001"))
        Dim arrLines(149) As String
        For intI As Integer = 0 To 149
            arrLines(intI) = (2125550000L + intI).ToString
        Next
        Dim strPath As String = WriteInput("big.txt", arrLines)

        Dim objResult As ScrubDNCPro.ScrubEventArgs = Scrub(strPath)

        Assert.Equal(148, objResult.Clean)
        Assert.Equal(2, objResult.DNC)
        Dim arrDNC As String() = ReadLines(Path.Combine(InputFolder, "big_DNC.txt"))
        Dim arrClean As String() = ReadLines(Path.Combine(InputFolder, "big_CLEAN.txt"))
        Assert.Equal({"2125550000", "2125550001"}, arrDNC.Take(2))
        Assert.Equal(100 - 2 + 1, arrClean.Length)
        Assert.Equal("2125550099", arrClean(97))
    End Sub

End Class
