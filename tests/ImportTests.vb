Public Class ImportTests

    Public Sub New()
        TestFiles.Reset()
    End Sub

    <Fact>
    Public Sub CommaDelimitedListWithHeaderIsSplitByAreaCode()
        ' The picker selects the number on the second line; each line break counts one character.
        Dim strPath As String = WriteInput("ohio.csv", "Name,Phone,City", "Bob,2125551234,Akron", """Doe, Ann"",(310) 555-1111,Dayton", "Cy,212-555-0000,Kent")

        Assert.Equal(3, ImportDNCList(strPath))
        Assert.Equal({"2125550000", "2125551234"}, ReadLines(DataFolder & "DNC/ohio.212"))
        Assert.Equal({"3105551111"}, ReadLines(DataFolder & "DNC/ohio.310"))
    End Sub

    <Fact>
    Public Sub FixedWidthListWithoutHeaderIsSplitByAreaCode()
        Dim strPath As String = WriteInput("texas.txt", "7135550101 SMITH", "2145550102 JONES", "7135550100 BROWN")

        Assert.Equal(3, ImportDNCList(strPath))
        Assert.Equal({"7135550100", "7135550101"}, ReadLines(DataFolder & "DNC/texas.713"))
        Assert.Equal({"2145550102"}, ReadLines(DataFolder & "DNC/texas.214"))
    End Sub

    <Fact>
    Public Sub ContainsFindsOnlyNumbersInTheList()
        Dim strPath As String = WriteInput("list.txt", "2125551234", "2125550000", "3105551111")
        Dim List As New ScrubDNCPro.CallList(strPath, 0, 10, 55, True)
        List.DetermineFormat()

        Assert.True(List.Contains(3105551111))
        Assert.True(List.Contains(2125551234))
        Assert.False(List.Contains(2125559999))
    End Sub

End Class
