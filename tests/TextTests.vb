Imports System.Drawing
Imports System.Drawing.Printing

Public Class TextTests

    Public Sub New()
        TestFiles.Reset()
    End Sub

    <Fact>
    Public Sub CsvFieldsSplitAtCommasOutsideQuotes()
        Dim objTable As New ScrubDNCPro.CSVDataTable
        objTable.ParseCSVFile(WriteInput("codes.csv", "Area Code,State,Note", "212,New York,""Manhattan, Bronx""", "310,California,"))

        Assert.Equal(3, objTable.Columns.Count)
        Assert.Equal(2, objTable.Rows.Count)
        Assert.Equal({"212", "New York", "Manhattan, Bronx"}, objTable.Rows(0).ItemArray)
    End Sub

    ''' <summary>
    ''' Raises PrintPage on a bitmap, with margins one printed line high, until the text is done.
    ''' </summary>
    Private Class BitmapPrint
        Inherits ScrubDNCPro.TextPrint

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

        Public Function CountPages() As Integer
            Dim intPages As Integer = 0
            Dim objPage As PrintPageEventArgs
            OnBeginPrint(New PrintEventArgs)
            Using objBitmap As New Bitmap(850, 1100), objGraphics As Graphics = Graphics.FromImage(objBitmap)
                Do
                    objPage = New PrintPageEventArgs(objGraphics, New Rectangle(100, 100, 627, 15), New Rectangle(0, 0, 850, 1100), Nothing)
                    OnPrintPage(objPage)
                    intPages += 1
                Loop While objPage.HasMorePages AndAlso intPages < 100
            End Using
            Return intPages
        End Function
    End Class

    <Fact>
    Public Sub PrintGoesOverPagesAndWrapsWideLines()
        Dim objPrint As New BitmapPrint("first" & vbCrLf & "second" & vbCrLf & "third")
        Assert.Equal(3, objPrint.CountPages())
        ' Printing again starts from the first line.
        Assert.Equal(3, objPrint.CountPages())

        Assert.InRange(New BitmapPrint("first" & vbCrLf & New String("x"c, 400)).CountPages(), 4, 99)
    End Sub

End Class
