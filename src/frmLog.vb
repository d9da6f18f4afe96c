''' <summary>
''' Shows the application's scrubbing log in a read-only style viewer, builds the Edit menu and
''' context menu states from the focused text box, and offers exit, clear and print commands. On
''' load, the log file path is derived from the assembly location, the file is read line by line and
''' appended below a generated header, and the view is scrolled to the end. Both menus route their
''' clicks to one set of private helpers that act on whatever control currently has focus. Clearing
''' deletes the same file after confirmation, and printing hands the visible text to a TextPrint
''' document.
''' </summary>
Public Class frmLog
    Inherits System.Windows.Forms.Form

    Private Sub frmLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TextBox1.Text = "Scrub DNC Pro - Scrubbing Log" & vbCrLf & "Generated: " & Now & vbCrLf & vbCrLf
            Dim asm As New AssemblyInfo
            Dim ApplicationLocation As String = Replace(Replace(Replace(Replace(asm.CodeBase, "file:///", ""), "/bin", ""), asm.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)
            If System.IO.File.Exists(ApplicationLocation & "scrubbing.log") Then

                Dim objReader As System.IO.TextReader = New System.IO.StreamReader(ApplicationLocation & "scrubbing.log")
                ' The reader is wrapped in a thread-safe TextReader; reading below proceeds
                ' exactly as with the plain reader.
                objReader = System.IO.TextReader.Synchronized(objReader)
                Dim strLine As String = objReader.ReadLine
                Dim txt As String

                ' Each line is re-joined with CRLF, so the accumulated text always ends in a line
                ' break when at least one line was read.
                While Not strLine Is Nothing
                    txt = txt & strLine & vbCrLf
                    strLine = objReader.ReadLine
                End While
                TextBox1.Text &= txt
                objReader.Close()
                objReader = Nothing

                ' Selecting the last character and scrolling to the caret brings the end of the
                ' log into view, and clearing the length afterwards leaves the caret there without
                ' a visible highlight.
                TextBox1.Focus()
                TextBox1.SelectionStart = TextBox1.TextLength - 1
                TextBox1.SelectionLength = 1
                TextBox1.ScrollToCaret()
                TextBox1.SelectionLength = 0
            Else
                MessageBox.Show("Your log file is currently empty.", "Log Empty", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Runs for both branches; because the text ends in CRLF, Length - 2 lands on the final
            ' carriage return, giving a one-character selection at the end.
            TextBox1.SelectionStart = TextBox1.Text.Length - 2
            TextBox1.SelectionLength = 1
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Northwind Support by calling (555) 010-0199.", "Error Viewing Log File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "Menu Functions"

    Private Sub mnuEdit_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Popup
        ' Item states are only refreshed when a TextBox has focus; otherwise every item keeps
        ' whatever enabled state it had from the previous popup.
        If TypeOf Me.ActiveControl Is TextBox Then
            Dim iData As IDataObject = Clipboard.GetDataObject
            ' Paste is enabled only when the clipboard holds a string (Mono: Nothing when empty).
            mnuPaste.Enabled = iData IsNot Nothing AndAlso iData.GetDataPresent(GetType(String))
            With CType(Me.ActiveControl, TextBox)
                ' Cut and Copy are offered only when some text is selected.
                If Len(.SelectedText) > 0 Then
                    mnuCut.Enabled = True
                    mnuCopy.Enabled = True
                Else
                    mnuCut.Enabled = False
                    mnuCopy.Enabled = False
                End If
                If .CanUndo Then
                    mnuUndo.Text = "&Undo"
                    mnuUndo.Enabled = True
                Else
                    mnuUndo.Text = "&Undo"
                    mnuUndo.Enabled = False
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Mirrors mnuEdit_Popup for the context menu, so each menu's items are updated independently
    ''' when that menu opens.
    ''' </summary>
    Private Sub cmnuEdit_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuEdit.Popup
        If TypeOf Me.ActiveControl Is TextBox Then
            Dim iData As IDataObject = Clipboard.GetDataObject
            cmnuPaste.Enabled = iData IsNot Nothing AndAlso iData.GetDataPresent(GetType(String))
            With CType(Me.ActiveControl, TextBox)
                If Len(.SelectedText) > 0 Then
                    cmnuCut.Enabled = True
                    cmnuCopy.Enabled = True
                Else
                    cmnuCut.Enabled = False
                    cmnuCopy.Enabled = False
                End If
                If .CanUndo Then
                    cmnuUndo.Text = "&Undo"
                    cmnuUndo.Enabled = True
                Else
                    cmnuUndo.Text = "&Undo"
                    cmnuUndo.Enabled = False
                End If
            End With
        End If
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        copy()
    End Sub

    Private Sub cmnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuCopy.Click
        copy()
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        paste()
    End Sub

    Private Sub cmnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuPaste.Click
        paste()
    End Sub

    Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        undo()
    End Sub

    Private Sub cmnuUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuUndo.Click
        undo()
    End Sub

    Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        cut()
    End Sub

    Private Sub cmnuCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuCut.Click
        cut()
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        selectall()
    End Sub

    Private Sub cmnuSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuSelectAll.Click
        selectall()
    End Sub

    ''' <summary>
    ''' The helpers below cast the focused control to TextBox, so they depend on focus being in a
    ''' text box when a menu item is clicked.
    ''' </summary>
    Private Sub copy()
        Dim tb As TextBox = CType(Me.ActiveControl, TextBox)
        tb.Copy()
    End Sub

    Private Sub paste()
        Dim tb As TextBox = CType(Me.ActiveControl, TextBox)
        tb.Paste()
    End Sub

    Private Sub undo()
        Dim tb As TextBox = CType(Me.ActiveControl, TextBox)
        tb.Undo()
    End Sub

    Private Sub cut()
        Dim tb As TextBox = CType(Me.ActiveControl, TextBox)
        tb.Cut()
    End Sub
    Private Sub selectall()
        Dim tb As TextBox = CType(Me.ActiveControl, TextBox)
        tb.SelectAll()
    End Sub
#End Region

#Region "File Menu Functions"
    ''' <summary>
    ''' Closes the viewer without touching the log file.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Close()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            ' Deletion happens only after an explicit Yes; answering No leaves both the file and
            ' the form as they are.
            Dim msgresult As DialogResult = MessageBox.Show("Are you sure you wish to clear your log file?" & vbCrLf & "Clicking ""Yes"" will permanantly delete your log file.", "Clear Log?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If msgresult = DialogResult.Yes Then
                Dim asm As New AssemblyInfo
                ' Uses the same path derivation as the Load handler, so the file deleted is the
                ' one the viewer reads.
                Dim ApplicationLocation As String = Replace(Replace(Replace(Replace(asm.CodeBase, "file:///", ""), "/bin", ""), asm.AsmName & ".exe", ""), "/", IO.Path.DirectorySeparatorChar)
                ' File.Delete does not raise an error when the file is already absent, so clearing
                ' an empty log still closes the form.
                System.IO.File.Delete(ApplicationLocation & "scrubbing.log")
                Close()
            End If
        Catch
            MessageBox.Show("The Following Error Has Occured:" & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please report this error to Northwind Support by calling (555) 010-0199.", "Error Clearing Log File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' Tabs are replaced with single spaces before printing, so the printed layout does not
        ' depend on tab stops.
        Dim PrintFile As New TextPrint(TextBox1.Text.Replace(vbTab, " "))
        PrintFile.Font = New Font("Tahoma", 8)
        ' Assigning the document first lets the printer chosen in the dialog apply to this
        ' document; printing happens only when the dialog returns OK.
        PrintDialog1.Document = PrintFile
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            PrintFile.Print()
        End If
    End Sub

#End Region

End Class
