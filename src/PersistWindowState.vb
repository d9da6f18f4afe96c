Imports Microsoft.Win32

''' <summary>
''' Keeps a form's position, size and window state in the current user's registry under
''' RegistryPath: restored when the form loads, saved when it closes. LoadStateEvent and
''' SaveStateEvent hand the open key to the form for its own values.
''' </summary>
Public Class PersistWindowState

    Public Event LoadStateEvent(ByVal sender As Object, ByVal key As RegistryKey)
    Public Event SaveStateEvent(ByVal sender As Object, ByVal key As RegistryKey)

    Private WithEvents m_parent As Form
    Private m_regPath As String
    Private m_loaded As Boolean

    Public Property Parent() As Form
        Get
            Return m_parent
        End Get
        Set(ByVal Value As Form)
            m_parent = Value
        End Set
    End Property

    Public Property RegistryPath() As String
        Get
            Return m_regPath
        End Get
        Set(ByVal Value As String)
            m_regPath = Value
        End Set
    End Property

    Private Sub OnLoad(ByVal sender As Object, ByVal e As EventArgs) Handles m_parent.Load
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(m_regPath)
        If key.GetValue("Left") IsNot Nothing Then
            m_parent.StartPosition = FormStartPosition.Manual
            m_parent.Bounds = New Rectangle(CInt(key.GetValue("Left")), CInt(key.GetValue("Top")), CInt(key.GetValue("Width")), CInt(key.GetValue("Height")))
            m_parent.WindowState = CType(CInt(key.GetValue("WindowState")), FormWindowState)
        End If
        RaiseEvent LoadStateEvent(Me, key)
        key.Close()
        m_loaded = True
    End Sub

    ''' <summary>
    ''' A form closed before its state was restored keeps the state saved before.
    ''' </summary>
    Private Sub OnClosed(ByVal sender As Object, ByVal e As EventArgs) Handles m_parent.Closed
        If Not m_loaded Then Exit Sub
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(m_regPath)
        ' The bounds a maximized or minimized window comes back to are the ones kept.
        Dim rctBounds As Rectangle = m_parent.Bounds
        If m_parent.WindowState <> FormWindowState.Normal Then rctBounds = m_parent.RestoreBounds
        key.SetValue("Left", rctBounds.Left)
        key.SetValue("Top", rctBounds.Top)
        key.SetValue("Width", rctBounds.Width)
        key.SetValue("Height", rctBounds.Height)
        If m_parent.WindowState = FormWindowState.Minimized Then
            key.SetValue("WindowState", CInt(FormWindowState.Normal))
        Else
            key.SetValue("WindowState", CInt(m_parent.WindowState))
        End If
        RaiseEvent SaveStateEvent(Me, key)
        key.Close()
    End Sub

End Class
