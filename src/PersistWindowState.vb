Imports Microsoft.Win32

''' <summary>
''' Set Parent and RegistryPath before the form loads: the Handles clauses then restore placement
''' from HKEY_CURRENT_USER on Load and save it on Closed.
''' </summary>
Public Class PersistWindowState

    Public Event LoadStateEvent(ByVal sender As Object, ByVal key As RegistryKey)
    Public Event SaveStateEvent(ByVal sender As Object, ByVal key As RegistryKey)

    Public WithEvents Parent As Form
    Public RegistryPath As String
    Private m_loaded As Boolean

    Private Sub OnLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Parent.Load
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryPath)
        ' Only Left is tested, so the other four values are taken to exist whenever Left does.
        If key.GetValue("Left") IsNot Nothing Then
            Parent.StartPosition = FormStartPosition.Manual
            Parent.Bounds = New Rectangle(key.GetValue("Left"), key.GetValue("Top"), key.GetValue("Width"), key.GetValue("Height"))
            Parent.WindowState = key.GetValue("WindowState")
        End If
        ' Handlers can read extra values from the key here, before it is closed.
        RaiseEvent LoadStateEvent(Me, key)
        key.Close()
        m_loaded = True
    End Sub

    Private Sub OnClosed(ByVal sender As Object, ByVal e As EventArgs) Handles Parent.Closed
        ' A form that closed without loading never restored anything, so it does not overwrite
        ' what is stored.
        If Not m_loaded Then Exit Sub
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryPath)
        ' When maximized or minimized, Bounds is not the normal-size rectangle, so RestoreBounds
        ' is saved instead.
        Dim rctBounds As Rectangle = IIf(Parent.WindowState = FormWindowState.Normal, Parent.Bounds, Parent.RestoreBounds)
        key.SetValue("Left", rctBounds.Left)
        key.SetValue("Top", rctBounds.Top)
        key.SetValue("Width", rctBounds.Width)
        key.SetValue("Height", rctBounds.Height)
        ' A minimized window is stored as Normal so it never reopens minimized.
        key.SetValue("WindowState", CInt(IIf(Parent.WindowState = FormWindowState.Minimized, FormWindowState.Normal, Parent.WindowState)))
        RaiseEvent SaveStateEvent(Me, key)
        key.Close()
    End Sub

End Class
