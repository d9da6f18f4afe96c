' Shows a two-row summary: a "Clean" row and a "DNC" row, each with a derived output file path, a
' formatted count and an approximate percentage of Length. The caller must set FilePath, Clean,
' DNC and Length before the form loads, because the Load handler reads them once to build the
' rows. Each row is passed to addListItem as one "?"-delimited string. Clicking a row opens its
' path if that file exists. View Log opens frmLog only when scrubbing.log is found in the folder
' derived from the assembly's code base.
Partial Public Class frmResults

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private _FilePath As String
    Public Property FilePath() As String
        Get
            Return _FilePath
        End Get
        Set(ByVal Value As String)
            _FilePath = Value
        End Set
    End Property

    Private _Clean As Integer
    Public Property Clean() As Integer
        Get
            Return _Clean
        End Get
        Set(ByVal Value As Integer)
            _Clean = Value
        End Set
    End Property

    Private _DNC As Integer
    Public Property DNC() As Integer
        Get
            Return _DNC
        End Get
        Set(ByVal Value As Integer)
            _DNC = Value
        End Set
    End Property

    ''' <summary>
    ''' Length is the divisor for both percentages. A value of 0 is read as 1.
    ''' </summary>
    Private _Length As Integer
    Public Property Length() As Integer
        Get
            Return _Length
        End Get
        Set(ByVal Value As Integer)
            _Length = Value
        End Set
    End Property

    Private Sub frmResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ListView1.Items.Clear()

        Try

            ' Builds "label?path?count?percent" for addListItem. For "C:\a.b\list.txt" the text
            ' before the last dot is "C:\a.b\list", and Replace starting at that dot returns
            ' "_CLEAN.txt", giving "C:\a.b\list_CLEAN.txt". A path with no dot makes Substring
            ' throw, so Catch is used. A Length of 0 counts as 1, so that CInt does not overflow.
            Me.addListItem("Clean?" & Me._FilePath.Substring(0, InStrRev(Me._FilePath, ".") - 1) & _
                Replace(Me._FilePath, ".", "_CLEAN.", InStrRev(Me._FilePath, ".")) & _
                "?" & FormatNumber(Me._Clean, 0, TriState.False, TriState.False, TriState.True) & "?approx. " & CInt(CDbl(100 * Me._Clean) / CDbl(Math.Max(Me._Length, 1))) & "%")

            ' The DNC percentage is 100 minus the rounded Clean percentage, not a value computed
            ' from _DNC. With Clean 250 and Length 1000, Clean shows 25% and DNC shows 75%. CInt
            ' rounds halves to even, so 12.5 becomes 12 and DNC shows 88%.
            Me.addListItem("DNC?" & Me._FilePath.Substring(0, InStrRev(Me._FilePath, ".") - 1) & _
                Replace(Me._FilePath, ".", "_DNC.", InStrRev(Me._FilePath, ".")) & _
                "?" & FormatNumber(Me._DNC, 0, TriState.False, TriState.False, TriState.True) & "?approx. " & _
                (100 - CInt(CDbl(100 * Me._Clean) / CDbl(Math.Max(Me._Length, 1)))) & "%")

        Catch

            ' The fallback appends the suffix to the whole path, so "C:\list" becomes
            ' "C:\list_CLEAN". A Nothing path concatenates as an empty string here.
            Me.addListItem("Clean?" & Me._FilePath & "_CLEAN" & "?" & FormatNumber(Me._Clean, 0, TriState.False, TriState.False, TriState.True) & "?approx. " & CInt(CDbl(100 * Me._Clean) / CDbl(Math.Max(Me._Length, 1))) & "%")
            Me.addListItem("DNC?" & Me._FilePath & "_DNC" & "?" & FormatNumber(Me._DNC, 0, TriState.False, TriState.False, TriState.True) & "?approx. " & (100 - CInt(CDbl(100 * Me._Clean) / CDbl(Math.Max(Me._Length, 1)))) & "%")

        End Try

    End Sub

    Private Sub addListItem(ByVal strListItems As String)

        Dim arrItems() As String
        Dim itmList As System.Windows.Forms.ListViewItem
        Dim i As Integer

        ' Split is limited to the column count, so any extra "?" stays inside the last field
        ' instead of adding subitems. The first field becomes the item text and the rest become
        ' subitems in order.
        arrItems = Split(strListItems, "?", ListView1.Columns.Count)
        itmList = New System.Windows.Forms.ListViewItem

        itmList.Text = arrItems(0)

        For i = 1 To UBound(arrItems)
            itmList.SubItems.Add(arrItems(i))
        Next

        ListView1.Items.Add(itmList)
        itmList = Nothing

    End Sub

    Private Sub ListView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.Click

        Try

            ' Column 1 holds the path. When nothing is selected, SelectedItems(0) throws and the
            ' empty Catch ignores the click. Spaces are encoded as %20 so that the file URL stays
            ' valid.
            If System.IO.File.Exists(ListView1.SelectedItems(0).SubItems(1).Text) Then
                System.Diagnostics.Process.Start("file:///" & Replace(ListView1.SelectedItems(0).SubItems(1).Text, " ", "%20"))
            End If

        Catch
        End Try

    End Sub

    Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click

        Me.Close()

    End Sub

    Private Sub btnViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewLog.Click

        Try

            Dim Asm As New AssemblyInfo
            Dim CodeBase As String = Replace(Replace(Replace(Replace(Asm.CodeBase, "file:///", ""), "/bin", ""), Asm.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)
            Dim LogForm As frmLog

            ' The existence check only decides whether frmLog opens. A missing file is reported to
            ' the user as an empty log.
            If System.IO.File.Exists(CodeBase & "scrubbing.log") Then

                LogForm = New frmLog
                LogForm.ShowDialog(Me)
                LogForm.Dispose()

            Else
                MessageBox.Show("Your log file is currently empty.", "Log Empty", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch

            MessageBox.Show("The Following Error Has Occured:" & vbNewLine & vbNewLine & Err.Description & vbNewLine & vbNewLine & _
                "Please report this error to Northwind Dialer Services by calling (555) 555-0100.", _
                "Error Viewing Log File", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub
End Class
