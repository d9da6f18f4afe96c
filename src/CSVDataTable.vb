''' <summary>
''' Fills the table from a comma-separated file, using the first record as column names and each
''' later record as one row.
''' </summary>
Public Class CSVDataTable
    Inherits DataTable

    Public Sub ParseCSVFile(ByVal strPath As String)
        Using objParser As New FileIO.TextFieldParser(strPath) With {.Delimiters = {","}}
            For Each strColumn As String In objParser.ReadFields()
                Me.Columns.Add(strColumn)
            Next
            Do Until objParser.EndOfData
                ' A record with more fields than the header has columns makes Rows.Add throw.
                Me.Rows.Add(objParser.ReadFields())
            Loop
        End Using
    End Sub

End Class
