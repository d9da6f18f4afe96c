' The tests share the data folder tests/.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers shared by the test classes for resetting files, writing inputs and driving CallList
''' through the number picker.
''' </summary>
Public Module TestFiles

    ''' <summary>
    ''' Two GetDirectoryName calls go from the ScrubDNCPro assembly file up to the parent of its
    ''' folder; the trailing "/" lets names be appended.
    ''' </summary>
    Public ReadOnly DataFolder As String = Path.GetDirectoryName(Path.GetDirectoryName(GetType(ScrubDNCPro.CallList).Assembly.Location)) & "/"
    Public ReadOnly InputFolder As String = Path.GetTempPath() & "scrubdncpro-tests/"

    ''' <summary>
    ''' Each test class's constructor calls this, so each test starts with no DNC files, log,
    ''' settings file or inputs; File.Delete does nothing for a missing file.
    ''' </summary>
    Public Sub Reset()
        If Directory.Exists(DataFolder & "DNC") Then Directory.Delete(DataFolder & "DNC", True)
        File.Delete(DataFolder & "scrubbing.log")
        File.Delete(DataFolder & "ScrubDNCPro.xml")
        If Directory.Exists(InputFolder) Then Directory.Delete(InputFolder, True)
        Directory.CreateDirectory(InputFolder)
    End Sub

    Public Function WriteInput(ByVal name As String, ByVal ParamArray lines As String()) As String
        File.WriteAllLines(InputFolder & name, lines)
        Return InputFolder & name
    End Function

    Public Function PickNumber(ByVal strPath As String) As ScrubDNCPro.CallList
        Using NumberPicker As New ScrubDNCPro.frmSelectNumber With {.strFilePath = strPath}
            NumberPicker.Show()
            ' Clicking OK makes the picker record its default start and end columns, which, with
            ' the sample line's length, build the CallList.
            NumberPicker.btnOK.PerformClick()
            Return New ScrubDNCPro.CallList(strPath, NumberPicker.intPhoneNumberStart, NumberPicker.intPhoneNumberEnd, NumberPicker.txtSampleData.Text.Length)
        End Using
    End Function

    ' Answers the dialog on top at each tick: the file dialog opens strPath, the picker takes
    ' Cancel where blnCancel, and the rest take their accept button.
    Public Function Answering(ByVal strPath As String, ByVal blnCancel As Boolean) As Timer
        ' Ticks run on the UI thread through the modal dialog's own message loop, so the handler
        ' can press that dialog's buttons.
        Answering = New Timer With {.Interval = 200, .Enabled = True}
        AddHandler Answering.Tick, Sub()
                                       ' The last open modal form is taken as the one on top; with
                                       ' none open the tick does nothing, and the timer keeps
                                       ' running until it is disposed.
                                       Dim objForm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(objOpen) objOpen.Modal)
                                       If objForm Is Nothing Then Exit Sub
                                       If TypeOf objForm.ActiveControl Is ComboBox Then objForm.ActiveControl.Text = strPath
                                       If blnCancel AndAlso TypeOf objForm Is ScrubDNCPro.frmSelectNumber Then objForm.CancelButton.PerformClick() Else objForm.AcceptButton.PerformClick()
                                   End Sub
    End Function

    Public Function ImportDNCList(ByVal strPath As String) As Integer
        Dim List As ScrubDNCPro.CallList = PickNumber(strPath)
        ' The result stays 0 unless DetermineFormatComplete fires before DetermineFormat returns.
        AddHandler List.DetermineFormatComplete, Sub(sender As Object, e As ScrubDNCPro.DNCEventArgs) ImportDNCList = e.Records
        List.DetermineFormat()
    End Function

End Module
