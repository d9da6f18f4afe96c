''' <summary>
''' A table read from a comma-separated file: the header line names the columns and each further
''' line is a row. Commas inside double quotes belong to the field; the quotes are dropped.
''' </summary>
Public Class CSVDataTable
    Inherits DataTable

    Public Sub ParseCSVFile(ByVal strPath As String)
        Dim objReader As New IO.StreamReader(strPath)
        Dim strLine As String = objReader.ReadLine()
        If strLine IsNot Nothing Then
            For Each strColumn As String In SplitLine(strLine)
                Me.Columns.Add(strColumn)
            Next
            strLine = objReader.ReadLine()
            Do While strLine IsNot Nothing
                If strLine.Length > 0 Then Me.Rows.Add(SplitLine(strLine))
                strLine = objReader.ReadLine()
            Loop
        End If
        objReader.Close()
    End Sub

    Private Function SplitLine(ByVal strLine As String) As String()
        Dim arrFields As New ArrayList
        Dim strField As String = ""
        Dim blnQuoted As Boolean = False
        For Each chrCharacter As Char In strLine
            If chrCharacter = """"c Then
                blnQuoted = Not blnQuoted
            ElseIf chrCharacter = ","c AndAlso Not blnQuoted Then
                arrFields.Add(strField)
                strField = ""
            Else
                strField &= chrCharacter
            End If
        Next
        arrFields.Add(strField)
        Return CType(arrFields.ToArray(GetType(String)), String())
    End Function

End Class
