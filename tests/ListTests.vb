''' <summary>
''' xUnit tests of CallList, run through the TestFiles helpers: importing DNC lists into one file
''' per area code under DataFolder/DNC, looking up numbers, and scrubbing a call list into _CLEAN
''' and _DNC files with a trial cap.
''' </summary>
Public Class ListTests

    Public Sub New()
        TestFiles.Reset()
    End Sub

    <Fact>
    Public Sub CommaAndFixedWidthListsAreSplitByAreaCode()
        ' Numbers such as "(310) 555-1111" and "212-555-0000" must reduce to ten digits, and Zed's
        ' unclosed quote must not lose his number: four records.
        Assert.Equal(4, ImportDNCList(WriteInput("ohio.csv", "Name,Phone,City", "Bob,2125551234,Akron", """Doe, Ann"",(310) 555-1111,Dayton", "Cy,212-555-0000,Kent", "Zed,3105552222,""Kent")))
        ' Fixed-width lines with no header; the picker's default columns must find the numbers.
        Assert.Equal(3, ImportDNCList(WriteInput("texas.txt", "7135550101 SMITH", "2145550102 JONES", "7135550100 BROWN")))

        ' Each file is named list name dot area code and holds its numbers in ascending order,
        ' e.g. 2125551234 and 2125550000 come out 0000 first.
        Assert.Equal({"2125550000", "2125551234"}, File.ReadAllLines(DataFolder & "DNC/ohio.212"))
        Assert.Equal({"3105551111", "3105552222"}, File.ReadAllLines(DataFolder & "DNC/ohio.310"))
        Assert.Equal({"7135550100", "7135550101"}, File.ReadAllLines(DataFolder & "DNC/texas.713"))
        Assert.Equal({"2145550102"}, File.ReadAllLines(DataFolder & "DNC/texas.214"))
    End Sub

    <Fact>
    Public Sub ContainsFindsOnlyNumbersInTheList()
        Dim List As ScrubDNCPro.CallList = PickNumber(WriteInput("texas.txt", "7135550101 SMITH", "2145550102 JONES"))
        ' With DoNotImport set, Contains answers against this list's own numbers, since Reset left
        ' no DNC files.
        List.DoNotImport = True
        List.DetermineFormat()
        Assert.True(List.Contains(2145550102))
        Assert.False(List.Contains(2145550103))
    End Sub

    Private Function Scrub(ByVal strPath As String) As ScrubDNCPro.ScrubEventArgs
        Dim List As ScrubDNCPro.CallList = PickNumber(strPath)
        List.DoNotImport = True
        List.DetermineFormat()
        ' The handler sets the function's result, so Scrub returns Nothing unless ScrubComplete
        ' fires before List.Scrub returns.
        AddHandler List.ScrubComplete, Sub(sender As Object, e As ScrubDNCPro.ScrubEventArgs) Scrub = e
        List.Scrub()
    End Function

    <Fact>
    Public Sub ScrubSplitsTheListIntoCleanAndDNCFilesAndLogsIt()
        ' Each list holds one number from each area code, 212 and 310.
        ImportDNCList(WriteInput("east.csv", "Name,Phone", "A,2125550002", "B,3105550001"))
        ImportDNCList(WriteInput("west.txt", "3105550003 X", "2125550009 Y"))

        ' Kim (212, in east), Sue (212, in west) and Pat (310, in west) are listed, giving 3 clean
        ' and 3 DNC.
        Dim objResult = Scrub(WriteInput("calls.csv", "Name,Phone,Note", "Pat,3105550003,b", "Lee,2125550001,a", "Kim,2125550002,c", "Ray,3105550004,d", "Sue,2125550009,e", "Ann,3105550005,""f"))

        Assert.Equal({3, 3}, {objResult.Clean, objResult.DNC})
        Dim arrClean As String() = File.ReadAllLines(InputFolder & "calls_CLEAN.csv")
        Assert.Contains("TRIAL VERSION", arrClean.Last)
        ' Ann's line, with its unclosed quote, is copied exactly as written.
        Assert.Equal({"Name,Phone,Note", "Lee,2125550001,a", "Ray,3105550004,d", "Ann,3105550005,""f", arrClean.Last}, arrClean)
        ' Rows come grouped by area code, 212 before 310, keeping input order within a code, so
        ' Pat moves from first to last; both files end with the same trial line.
        Assert.Equal({"Name,Phone,Note", "Kim,2125550002,c", "Sue,2125550009,e", "Pat,3105550003,b", arrClean.Last}, File.ReadAllLines(InputFolder & "calls_DNC.csv"))
        Using LogForm As New ScrubDNCPro.frmLog
            LogForm.Show()
            Assert.Contains("Area code 212 in ""calls"" was compared against ""east""", LogForm.TextBox1.Text)
            Assert.Contains("Area code 310 in ""calls"" was compared against ""west""", LogForm.TextBox1.Text)
            Assert.Contains("3 clean numbers were saved to ""calls_CLEAN"" and 3 DNC numbers were saved to ""calls_DNC"" of 6 total numbers.", LogForm.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TrialWritesTheFirstHundredNumbersButCountsThemAll()
        Dim Line = Function(k As Integer) "N," & (2125550000 + k)
        ' Line(k) is "N," and 2125550000 + k; east holds every third k from 0 to 117, 40 numbers.
        ImportDNCList(WriteInput("east.csv", {"Name,Phone"}.Concat(Enumerable.Range(0, 120).Where(Function(k) k Mod 3 = 0).Select(Line)).ToArray()))

        ' Calls come in descending order, k from 119 down to 0.
        Dim objResult = Scrub(WriteInput("calls.csv", {"Name,Phone"}.Concat(Enumerable.Range(0, 120).Reverse().Select(Line)).ToArray()))

        ' All 120 are counted even though fewer are written.
        Assert.Equal({80, 40}, {objResult.Clean, objResult.DNC})
        Dim arrClean As String() = File.ReadAllLines(InputFolder & "calls_CLEAN.csv"), arrDNC As String() = File.ReadAllLines(InputFolder & "calls_DNC.csv")
        Assert.Contains("TRIAL VERSION", arrClean.Last)
        ' Only k below 100 is written, 66 clean and 34 DNC, in ascending order though the input
        ' descends, followed by the trial line.
        Assert.Equal({"Name,Phone"}.Concat(Enumerable.Range(0, 100).Where(Function(k) k Mod 3 > 0).Select(Line)).Append(arrClean.Last), arrClean)
        Assert.Equal({"Name,Phone"}.Concat(Enumerable.Range(0, 100).Where(Function(k) k Mod 3 = 0).Select(Line)).Append(arrClean.Last), arrDNC)
    End Sub

End Class
