' Shows the first five lines of the file at strFilePath, colours common separators and quote marks
' blue, and tries to preselect a phone number so the user can confirm or choose the phone column.
' After Load, each selection change re-runs IsPhoneNumber, so OK is enabled only while the
' selected text passes it. On closing, the selection's start and end offsets are copied into the
' public fields, whatever the dialog result.
Option Strict On
Option Explicit On 

Imports System.IO


Public Class frmSelectNumber

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Read only in Load, so it must be set before the form is shown; an unset or missing path ends
    ''' in the Catch below.
    ''' </summary>
    Public strFilePath As String
    ''' <summary>
    ''' Offsets into the preview text, not the file, set when the form closes; the end is exclusive,
    ''' so a 10-character selection starting at 12 gives 12 and 22.
    ''' </summary>
    Public intPhoneNumberStart As Integer
    Public intPhoneNumberEnd As Integer

    Private Sub frmSelectNumber_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Cursor = Cursors.WaitCursor

        Try

            Dim tr As TextReader
            Dim line As String
            Dim intCount As Integer
            intCount = 0
            tr = New StreamReader(Me.strFilePath)
            tr = TextReader.Synchronized(tr)
            line = tr.ReadLine
            ' Reads at most five lines, stopping early at end of file; each line gets a single
            ' line feed, so every line break counts as one character in the offsets.
            Do While intCount < 5 And Not line Is Nothing
                Me.txtSampleData.Text = Me.txtSampleData.Text + line + Chr(10)
                intCount = intCount + 1
                line = tr.ReadLine
            Loop
            tr.Close()

            ' Highlight works by moving the selection, so it has to run before the phone search
            ' sets the selection left for the user.
            Call Highlight(",", Color.Blue)
            Call Highlight(";", Color.Blue)
            Call Highlight("|", Color.Blue)
            Call Highlight(Chr(34), Color.Blue)
            Call Highlight("'", Color.Blue)

            Dim i As Integer
            Dim blnPhoneFound As Boolean

            ' Lengths run from 10 to 14 and the search stops at the first hit, so the shortest
            ' length that matches anywhere wins, and within it the earliest position.
            For i = 10 To 14

                Dim u As Integer
                For u = 0 To Me.txtSampleData.Text.Length - i
                    If Me.IsPhoneNumber(Me.txtSampleData.Text.Substring(u, i)) = True Then
                        Me.txtSampleData.SelectionStart = u
                        Me.txtSampleData.SelectionLength = i
                        blnPhoneFound = True
                        Exit For
                    End If
                Next

                If blnPhoneFound Then
                    Exit For
                End If

            Next

            If blnPhoneFound = True Then
                Me.Label2.Text = "The Call List Wizard has automatically tried to select an individual phone number in this file." & _
                                "" & vbCrLf & vbCrLf & _
                                "If the selected text is in the phone number field you wish to filter, click ""Finished""." & vbCrLf & vbCrLf & _
                                "If a the proper phone number field is not highlighted, please highlight any of the phone numbers currently displayed.  " & _
                                "It is important that only the actual digits of the phone number are highlighted and not any surronding text such as spaces, " & _
                                "commas, or quotation marks."
            Else
                Me.Label2.Text = "Please hightlight one of the phone numbers displayed in the preview pane." & _
                                "" & vbCrLf & vbCrLf & _
                                "It is important that only the actual digits of the phone number are highlighted and not any surronding text such as spaces, " & _
                                "commas, or quotation marks."
            End If

            ' Mono raises no SelectionChanged for a selection set in code.
            txtSampleData_SelectionChanged(Me, EventArgs.Empty)
            If Me.txtSampleData.SelectionLength < 10 OrElse Me.IsPhoneNumber(Me.txtSampleData.SelectedText) = False Then Me.btnOK.Enabled = False

        Catch
            ' Any failure while reading or scanning shows the error text and closes the form,
            ' which the Closing handler then reports as Cancel.
            MessageBox.Show(Err.Description, "Open File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmSelectNumber_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' A close other than through OK, such as the window's close box, becomes Cancel; the
        ' offsets are stored either way, so only the result tells whether the user confirmed.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.intPhoneNumberStart = Me.txtSampleData.SelectionStart
        Me.intPhoneNumberEnd = Me.txtSampleData.SelectionStart + Me.txtSampleData.SelectionLength

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' InStr is 1-based, hence position - 1, and each search resumes one past the last hit; for
    ''' "a,b,c" and "," it finds 2 then 4, colouring characters 1 and 3, and leaves the last match
    ''' selected.
    ''' </summary>
    Private Sub Highlight(ByVal textToHighlight As String, ByVal color As Color)
        Dim position As Integer, length As Integer = textToHighlight.Length
        position = InStr(Me.txtSampleData.Text, textToHighlight)
        Do Until position <= 0
            Me.txtSampleData.SelectionStart = position - 1
            Me.txtSampleData.SelectionLength = length
            Me.txtSampleData.SelectionColor = color
            position = InStr(position + 1, Me.txtSampleData.Text, textToHighlight)
        Loop
    End Sub

    Private Sub txtSampleData_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSampleData.SelectionChanged

        If Me.txtSampleData.SelectionLength < 10 OrElse Me.IsPhoneNumber(Me.txtSampleData.SelectedText) = False Then
            Me.btnOK.Enabled = False
        Else
            Me.btnOK.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Accepts a string only if it holds exactly ten digits and every non-digit passes the position
    ''' rules below; "(555) 123-4567" and "555-123-4567" both pass. Any exception, such as indexing
    ''' past a short string, returns False.
    ''' </summary>
    Private Function IsPhoneNumber(ByVal strPhoneNumber As String) As Boolean

        Try
            Dim blnError As Boolean
            Dim intUsableDigits As Integer

            Dim i As Integer
            For i = 0 To strPhoneNumber.Length - 1

                ' A character after the tenth digit fails the whole string, so "55512345678" and
                ' "5551234567x" are both rejected.
                If intUsableDigits = 10 Then
                    blnError = True
                    Exit For
                End If

                Dim chrCurCharacter As Char
                chrCurCharacter = strPhoneNumber.Chars(i)

                If Char.IsDigit(chrCurCharacter) Then
                    intUsableDigits = intUsableDigits + 1
                Else

                    ' A leading non-digit passes if it is "(" or if index 4 holds ")"; a string
                    ' shorter than five characters throws on Chars(4) and returns False.
                    If i = 0 Then
                        If chrCurCharacter <> CChar("(") Then
                            If strPhoneNumber.Chars(4) <> CChar(")") Then
                                blnError = True
                                Exit For
                            End If
                        End If
                    End If

                    If i = 3 Then
                        If chrCurCharacter <> CChar(".") Then
                            If chrCurCharacter <> CChar("/") Then
                                If chrCurCharacter <> CChar("-") Then
                                    If chrCurCharacter <> CChar(" ") Then
                                        If chrCurCharacter <> CChar(",") Then
                                            blnError = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Position rules apply only to non-digits; a non-digit at a position without a
                    ' rule passes unless it is a tab or line break.
                    If i = 5 Then
                        If chrCurCharacter <> CChar(" ") Then
                            blnError = True
                            Exit For
                        End If
                    End If

                    If i = 7 Then
                        If chrCurCharacter <> CChar(".") Then
                            If strPhoneNumber.Substring(7, 1) <> "-" Then
                                blnError = True
                                Exit For
                            End If
                        End If
                    End If

                    If i = 8 Then
                        If chrCurCharacter <> CChar("-") Then
                            blnError = True
                            Exit For
                        End If
                    End If

                    If i = 9 Then
                        If chrCurCharacter <> CChar("-") Then
                            blnError = True
                            Exit For
                        End If
                    End If


                    If chrCurCharacter = CChar(Microsoft.VisualBasic.vbTab) Then
                        blnError = True
                        Exit For
                    ElseIf chrCurCharacter = CChar(Microsoft.VisualBasic.vbCr) Then
                        blnError = True
                        Exit For
                    ElseIf chrCurCharacter = CChar(Microsoft.VisualBasic.vbLf) Then
                        blnError = True
                        Exit For
                    ElseIf strPhoneNumber.Substring(i, 2) = Microsoft.VisualBasic.vbCrLf Then
                        blnError = True
                        Exit For
                    End If

                End If

            Next

            If intUsableDigits = 10 And blnError = False Then
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
